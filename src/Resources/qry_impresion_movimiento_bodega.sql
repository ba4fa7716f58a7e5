-- A transfer to print, with the stock left in the origin on its date.
SELECT p.codigo, p.nombre, p.categoria, l.cantidad,
       COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = l.producto AND e.bodega = m.bodega_origen AND e.fecha <= {1}), 0) AS existencia_origen
FROM lineas_movimientos_bodega l JOIN movimientos_bodega m ON m.id = l.movimiento_bodega JOIN productos p ON p.id = l.producto
WHERE l.movimiento_bodega = {0}
ORDER BY p.codigo
