-- Totals of a count by the sign of the difference: grupo, stock, difference and its cost.
SELECT CASE WHEN base.diferencia < 0 THEN 'Negativo' ELSE 'Positivo' END AS grupo,
       COALESCE(SUM(base.actual), 0)::numeric AS actual, COALESCE(SUM(base.diferencia), 0)::numeric AS diferencia,
       COALESCE(SUM(round(base.diferencia * base.costo, 2)), 0)::numeric AS costo
FROM (
    SELECT t.*, t.cantidad - t.actual AS diferencia FROM (
    SELECT l.producto, p.codigo, p.nombre, p.categoria, SUM(l.cantidad) AS cantidad,
           COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = l.producto AND e.bodega = {1} AND e.fecha <= {2}), 0) AS actual,
           COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= {2}
                     ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS costo
    FROM lineas_conteos l JOIN productos p ON p.id = l.producto
    WHERE l.conteo = {0}
    GROUP BY l.producto, p.codigo, p.nombre, p.categoria
    ) t
) base
{3}
GROUP BY 1
