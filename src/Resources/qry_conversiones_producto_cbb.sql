-- The units of a product (arg0) for a combo: id, nombre, cantidad.
SELECT id, nombre, cantidad
FROM conversiones_producto WHERE producto = {0}
ORDER BY cantidad, nombre
