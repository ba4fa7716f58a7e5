-- Codes and names of the products (the argument is a WHERE on the category).
SELECT * FROM (SELECT codigo, nombre, categoria, precio FROM productos WHERE NOT desactivado) x
{0}
ORDER BY categoria, codigo
