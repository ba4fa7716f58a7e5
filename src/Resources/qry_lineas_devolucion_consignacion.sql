-- The lines of a consignment return (EditarLineasDevolucionConsignacion).
SELECT l.id, l.cantidad, p.codigo, p.nombre, l.devolucion, l.producto AS id_producto
FROM   consignacion_lineas_devoluciones l JOIN productos p ON p.id = l.producto
WHERE  l.devolucion = {0}
ORDER BY l.id
