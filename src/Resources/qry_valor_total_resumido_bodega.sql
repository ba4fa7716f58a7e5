-- Total value of the stock at a date per warehouse.
SELECT x.nombre_bodega, SUM(x.existencia) AS existencia, SUM(x.valor) AS valor FROM (
    SELECT s.bodega, b.nombre AS nombre_bodega, s.existencia, round(s.existencia * COALESCE(cp.costo_promedio, 0), 2) AS valor
    FROM (SELECT e.producto, e.bodega, SUM(e.cantidad) AS existencia FROM existencias_bodega e WHERE e.fecha <= {0} GROUP BY e.producto, e.bodega) s JOIN productos p ON p.id = s.producto JOIN bodegas b ON b.id = s.bodega
         LEFT JOIN LATERAL (SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = p.id AND c.fecha <= {0}
                        ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1) cp ON TRUE
    WHERE NOT p.es_consignacion
) x
WHERE TRUE {1}
GROUP BY x.nombre_bodega
ORDER BY x.nombre_bodega
