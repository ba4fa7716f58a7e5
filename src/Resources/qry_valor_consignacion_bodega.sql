-- Value of the consignment stock at a date per product and warehouse.
SELECT x.codigo, x.nombre, x.categoria, x.nombre_bodega, x.existencia, x.costo, round(x.existencia * x.costo, 2) AS valor FROM (
    SELECT p.id, p.codigo, p.nombre, p.categoria, s.bodega, b.nombre AS nombre_bodega, s.existencia,
           COALESCE((SELECT u.costo FROM costo_ultimo_recibo_consignacion({0}) u WHERE u.producto = p.id), 0) AS costo
    FROM (SELECT e.producto, e.bodega, SUM(e.cantidad) AS existencia FROM existencias_bodega e WHERE e.fecha <= {0} GROUP BY e.producto, e.bodega) s JOIN productos p ON p.id = s.producto JOIN bodegas b ON b.id = s.bodega
    WHERE p.es_consignacion
) x
WHERE x.existencia <> 0 {1} {2}
ORDER BY x.nombre_bodega, x.categoria, x.codigo
