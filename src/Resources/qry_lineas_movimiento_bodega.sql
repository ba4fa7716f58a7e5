-- The lines of a transfer.
SELECT l.id, l.movimiento_bodega, l.producto AS id_producto, p.codigo, p.nombre, l.cantidad
FROM lineas_movimientos_bodega l JOIN productos p ON p.id = l.producto
WHERE l.movimiento_bodega = {0}
ORDER BY l.id
