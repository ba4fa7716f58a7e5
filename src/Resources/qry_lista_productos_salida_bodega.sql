-- Products that can leave a warehouse on an exit (composite ones issue their supplies).
SELECT productos.id, productos.codigo, productos.nombre, productos.categoria
FROM productos
WHERE (productos.lleva_inventario OR productos.es_compuesto) AND NOT productos.desactivado
ORDER BY productos.codigo
