-- Counted quantity, stock and difference per product of a count that differs from its stock
-- (products that carry stock), the lines the adjustments are made of.
SELECT base.id_producto, base.cantidad, base.actual, base.cantidad - base.actual AS diferencia FROM (
    SELECT l.producto AS id_producto, SUM(l.cantidad) AS cantidad,
           COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = l.producto AND e.bodega = {1} AND e.fecha <= {2}), 0) AS actual
    FROM lineas_conteos l JOIN productos p ON p.id = l.producto
    WHERE l.conteo = {0} AND p.lleva_inventario AND NOT p.es_compuesto
    GROUP BY l.producto
) base
WHERE base.cantidad <> base.actual
ORDER BY base.id_producto
