-- The lines of a consignment return as printed.
SELECT l.cantidad, p.codigo, p.nombre
FROM   consignacion_lineas_devoluciones l JOIN productos p ON p.id = l.producto
WHERE  l.devolucion = {0}
ORDER BY l.id
