-- The lines of an adjustment.
SELECT l.id, l.ajuste, l.producto AS id_producto, p.codigo, p.nombre, l.cantidad
FROM lineas_ajustes l JOIN productos p ON p.id = l.producto
WHERE l.ajuste = {0}
ORDER BY l.id
