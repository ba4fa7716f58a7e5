-- Value of the consignment stock at a date at the cost of the last receipt, per product.
SELECT x.codigo, x.nombre, x.categoria, SUM(x.existencia) AS existencia, x.costo, round(SUM(x.existencia) * x.costo, 2) AS valor FROM (
    SELECT p.id, p.codigo, p.nombre, p.categoria, s.bodega, b.nombre AS nombre_bodega, s.existencia,
           COALESCE((SELECT u.costo FROM costo_ultimo_recibo_consignacion({0}) u WHERE u.producto = p.id), 0) AS costo
    FROM (SELECT e.producto, e.bodega, SUM(e.cantidad) AS existencia FROM existencias_bodega e WHERE e.fecha <= {0} GROUP BY e.producto, e.bodega) s JOIN productos p ON p.id = s.producto JOIN bodegas b ON b.id = s.bodega
    WHERE p.es_consignacion
) x
WHERE TRUE {1}
GROUP BY x.codigo, x.nombre, x.categoria, x.costo
HAVING SUM(x.existencia) <> 0
ORDER BY x.categoria, x.codigo
