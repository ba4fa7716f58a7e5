-- Stock count sheet: products with their stock (por_bodega.total) at the last date; the first
-- three arguments add conditions (non-zero totals, warehouse, categories).
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria, por_bodega.bodega, COALESCE(por_bodega.total, 0) AS existencia, NULL::numeric AS conteo
    FROM productos p
         LEFT JOIN (SELECT producto, bodega, SUM(cantidad) AS total FROM existencias_bodega WHERE fecha <= {3} GROUP BY producto, bodega) por_bodega
                ON por_bodega.producto = p.id
    WHERE p.lleva_inventario AND NOT p.es_compuesto AND NOT p.desactivado {0}
) x
WHERE TRUE {1} {2}
ORDER BY x.categoria, x.codigo
