-- Purchases in dollars issued from {0} to {1}, by supplier.
SELECT c.nombre, COUNT(*) AS documentos, SUM(c.monto) AS monto
FROM compras_dolares c
WHERE NOT COALESCE(c.anulado, false) AND c.fecha_emision BETWEEN {0} AND {1}
GROUP BY c.nombre
ORDER BY c.nombre
