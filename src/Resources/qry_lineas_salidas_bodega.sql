-- The lines of a warehouse exit.
SELECT l.id, l.salida_bodega AS salida, l.producto AS id_producto, p.codigo, p.nombre, l.cantidad
FROM lineas_salida_bodega l JOIN productos p ON p.id = l.producto
WHERE l.salida_bodega = {0}
ORDER BY l.id
