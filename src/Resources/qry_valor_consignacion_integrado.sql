-- Consignment goods per product between two dates: received, returned, sold and on hand.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha < {0}), 0) AS inicial,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha >= {0} AND e.fecha <= {1} AND e.tipo = 'Recibo Consignación'), 0) AS recibido,
           COALESCE(-SUM(e.cantidad) FILTER (WHERE e.fecha >= {0} AND e.fecha <= {1} AND e.tipo = 'Devolución Consignación'), 0) AS devuelto,
           COALESCE(-SUM(e.cantidad) FILTER (WHERE e.fecha >= {0} AND e.fecha <= {1} AND e.tipo NOT IN ('Recibo Consignación', 'Devolución Consignación')), 0) AS vendido,
           COALESCE(SUM(e.cantidad) FILTER (WHERE e.fecha <= {1}), 0) AS final
    FROM productos p LEFT JOIN existencias_bodega e ON e.producto = p.id
    WHERE p.es_consignacion
    GROUP BY p.codigo, p.nombre, p.categoria
) x
WHERE TRUE {2}
ORDER BY x.categoria, x.codigo
