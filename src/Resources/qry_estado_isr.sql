-- The ISR of the period {0} to {1}: withheld from the company on sales (16), withheld by it on
-- purchases (17) and non-residents (20), and on special invoices.
SELECT td.nombre AS tipo, r.fecha_emision, r.serie, r.numero, r.nit, r.nombre, r.monto
FROM retenciones r
     JOIN tipos_documento td ON td.id = r.tipo_documento
WHERE r.tipo_documento IN (16, 17, 20) AND NOT COALESCE(r.anulado, false)
  AND r.fecha_emision BETWEEN {0} AND {1}
UNION ALL
SELECT 'ISR Factura Especial', c.fecha_emision, c.serie, c.numero, c.nit, c.nombre, round(neto(c.monto, c.iva) * c.isr, 2)
FROM compras c
WHERE c.tipo_documento = 21 AND NOT COALESCE(c.anulado, false) AND c.fecha_emision BETWEEN {0} AND {1}
ORDER BY 1, 2
