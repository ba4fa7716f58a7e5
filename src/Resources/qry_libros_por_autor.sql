-- Books per author with their stock at a date.
SELECT l.autor, p.codigo, p.nombre, p.categoria, l.coleccion, p.precio,
       COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = p.id AND e.fecha <= {0}), 0) AS existencia
FROM productos_libros l JOIN productos p ON p.id = l.producto
WHERE NOT p.desactivado
ORDER BY l.autor, p.nombre
