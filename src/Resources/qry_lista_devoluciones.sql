-- Products that can be returned on a sale.
SELECT id, codigo, nombre, precio, precio_dolares
FROM productos
WHERE NOT desactivado
ORDER BY codigo
