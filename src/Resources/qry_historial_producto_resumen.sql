-- Stock of a product (arg0) per warehouse: opening stock before arg1, receipts and issues from
-- arg1 to arg2, the stock at arg2 and its share of the total.
SELECT base.*,
       CASE WHEN SUM(base.existencia) OVER () <> 0 THEN base.existencia / SUM(base.existencia) OVER () ELSE 0 END AS proporcion
FROM (
    SELECT b.id AS id_bodega, b.nombre AS nombre_bodega,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha < {1}), 0) AS inicial,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha >= {1} AND e.fecha <= {2} AND e.cantidad > 0), 0) AS ingresos,
           COALESCE(-SUM(e.cantidad) FILTER (WHERE e.fecha >= {1} AND e.fecha <= {2} AND e.cantidad < 0), 0) AS egresos,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha <= {2}), 0) AS existencia
    FROM bodegas b LEFT JOIN existencias_bodega e ON e.bodega = b.id AND e.producto = {0}
    GROUP BY b.id, b.nombre
) base
ORDER BY base.nombre_bodega
