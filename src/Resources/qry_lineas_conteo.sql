-- The lines of a count with the stock of the warehouse on the count's date.
SELECT base.*, base.cantidad - base.actual AS diferencia FROM (
SELECT l.id, l.conteo, l.producto AS id_producto, p.codigo, p.nombre, l.cantidad, l.observaciones,
       COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = l.producto AND e.bodega = {1} AND e.fecha <= {2}), 0) AS actual
FROM lineas_conteos l JOIN productos p ON p.id = l.producto
WHERE l.conteo = {0}
) base
ORDER BY base.codigo, base.id
