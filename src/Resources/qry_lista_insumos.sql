-- Products that can be supplies of another, without that product (arg0).
SELECT productos.id, productos.codigo, productos.nombre
FROM productos
WHERE productos.id <> {0} AND NOT productos.desactivado
ORDER BY productos.codigo
