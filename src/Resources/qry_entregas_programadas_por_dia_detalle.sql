-- The lines of the deliveries scheduled between two dates (entrega_venta ties them to the header).
SELECT l.entrega AS entrega_venta, l.cantidad, p.codigo, p.nombre
FROM   lineas_entregas_ventas l JOIN entregas_ventas e ON e.id = l.entrega JOIN ventas v ON v.id = e.venta
       JOIN productos p ON p.id = l.producto
WHERE  e.fecha_entrega BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
ORDER BY l.entrega, l.id
