-- The units of a product (arg0).
SELECT id, nombre, cantidad, producto AS id_producto
FROM conversiones_producto WHERE producto = {0}
ORDER BY cantidad, nombre
