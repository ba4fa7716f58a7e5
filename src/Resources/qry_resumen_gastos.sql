-- Expenses booked from {0} to {1}, totalled by category.
SELECT COALESCE(e.nombre, '< NO ASIGNADA >') AS categoria, COUNT(*) AS documentos,
       SUM(neto(compras.monto, compras.iva)) AS neto, SUM(compras.monto) AS monto
FROM compras
     LEFT JOIN egresos e ON e.id = compras.egreso
WHERE NOT compras.es_compra AND NOT COALESCE(compras.anulado, false)
  AND compras.fecha_contable BETWEEN {0} AND {1} {2}
GROUP BY 1
ORDER BY 1
