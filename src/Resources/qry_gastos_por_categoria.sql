-- Expenses booked from {0} to {1}, by category and project ({2} narrows the categories).
SELECT COALESCE(e.nombre, '< NO ASIGNADA >') AS categoria, COALESCE(p.codigo, '') AS proyecto,
       compras.id, COALESCE(compras.serie || '-', '') || COALESCE(compras.numero, '') AS numero,
       compras.fecha_emision, compras.nit, compras.nombre, compras.concepto,
       COALESCE(lg.monto, neto(compras.monto, compras.iva)) AS monto
FROM compras
     LEFT JOIN egresos e ON e.id = compras.egreso
     LEFT JOIN lineas_gastos lg ON lg.compra = compras.id
     LEFT JOIN proyectos p ON p.id = lg.proyecto
WHERE NOT compras.es_compra AND NOT COALESCE(compras.anulado, false)
  AND compras.fecha_contable BETWEEN {0} AND {1} {2}
ORDER BY 1, 2, compras.fecha_emision
