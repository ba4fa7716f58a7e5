-- Value of the stock at a date at the average cost, per product.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria, COALESCE(s.existencia, 0) AS existencia, COALESCE(cp.costo_promedio, 0) AS costo,
           round(COALESCE(s.existencia, 0) * COALESCE(cp.costo_promedio, 0), 2) AS valor
    FROM productos p
         LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega WHERE fecha <= {0} GROUP BY producto) s ON s.producto = p.id
         LEFT JOIN LATERAL (SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = p.id AND c.fecha <= {0}
                        ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1) cp ON TRUE
    WHERE p.lleva_inventario AND NOT p.es_compuesto AND NOT p.es_consignacion
) x
WHERE x.existencia <> 0 {1}
ORDER BY x.categoria, x.codigo
