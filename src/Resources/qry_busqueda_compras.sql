-- Purchases, expenses and special invoices whose number, NIT, name or concept hold '{0}'.
SELECT c.id, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision AS emitida,
       c.nit, c.nombre, c.monto AS total, c.concepto, c.es_compra, c.tipo_documento
FROM compras c
WHERE NOT COALESCE(c.anulado, false)
  AND (COALESCE(c.serie, '') || '-' || COALESCE(c.numero, '') ILIKE '%{0}%' OR c.nit ILIKE '%{0}%'
       OR c.nombre ILIKE '%{0}%' OR c.concepto ILIKE '%{0}%')
ORDER BY c.fecha_emision DESC, c.id DESC
LIMIT 1000
