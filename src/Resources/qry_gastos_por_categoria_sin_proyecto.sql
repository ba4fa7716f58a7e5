-- Expenses booked from {0} to {1} that are not split into projects, by category.
SELECT COALESCE(e.nombre, '< NO ASIGNADA >') AS categoria, compras.id,
       COALESCE(compras.serie || '-', '') || COALESCE(compras.numero, '') AS numero, compras.fecha_emision,
       compras.nit, compras.nombre, compras.concepto, neto(compras.monto, compras.iva) AS monto
FROM compras
     LEFT JOIN egresos e ON e.id = compras.egreso
WHERE NOT compras.es_compra AND NOT COALESCE(compras.anulado, false)
  AND compras.fecha_contable BETWEEN {0} AND {1} {2}
  AND NOT EXISTS (SELECT 1 FROM lineas_gastos lg WHERE lg.compra = compras.id)
ORDER BY 1, compras.fecha_emision
