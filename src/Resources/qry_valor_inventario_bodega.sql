-- Value of the stock at a date at the average cost, per product and warehouse.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria, s.bodega, b.nombre AS nombre_bodega, s.existencia, COALESCE(cp.costo_promedio, 0) AS costo,
           round(s.existencia * COALESCE(cp.costo_promedio, 0), 2) AS valor
    FROM (SELECT e.producto, e.bodega, SUM(e.cantidad) AS existencia FROM existencias_bodega e WHERE e.fecha <= {0} GROUP BY e.producto, e.bodega) s JOIN productos p ON p.id = s.producto JOIN bodegas b ON b.id = s.bodega
         LEFT JOIN LATERAL (SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = p.id AND c.fecha <= {0}
                        ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1) cp ON TRUE
    WHERE NOT p.es_consignacion
) x
WHERE x.existencia <> 0 {1} {2}
ORDER BY x.nombre_bodega, x.categoria, x.codigo
