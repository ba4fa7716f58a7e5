-- Stock of every product in one warehouse at a date, to export: codigo;nombre;existencia.
SELECT p.codigo, p.nombre, COALESCE(SUM(e.cantidad), 0) AS existencia
FROM productos p LEFT JOIN existencias_bodega e ON e.producto = p.id AND e.bodega = {0} AND e.fecha <= {1}
WHERE p.lleva_inventario AND NOT p.es_compuesto AND NOT p.desactivado
GROUP BY p.codigo, p.nombre
ORDER BY p.codigo
