-- The products of a quotation (id) and how many of each it needs (cantidad), for a warehouse
-- movement.
SELECT l.producto AS id, sum(l.cantidad) AS cantidad
FROM   lineas_cotizaciones l JOIN productos p ON p.id = l.producto
WHERE  l.cotizacion = {0} AND p.lleva_inventario
GROUP BY l.producto
ORDER BY min(l.id)
