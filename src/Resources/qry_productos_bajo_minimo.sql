-- Products whose stock at a date is below their minimum.
SELECT p.codigo, p.nombre, p.categoria, p.minimo, COALESCE(s.existencia, 0) AS existencia, p.minimo - COALESCE(s.existencia, 0) AS diferencia
FROM productos p LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega WHERE fecha <= {0} GROUP BY producto) s ON s.producto = p.id
WHERE p.lleva_inventario AND NOT p.es_compuesto AND NOT p.desactivado AND COALESCE(s.existencia, 0) < p.minimo
ORDER BY p.categoria, p.codigo
