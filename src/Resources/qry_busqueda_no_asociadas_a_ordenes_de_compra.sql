-- Purchases holding '{0}' that no purchase order was billed in yet.
SELECT c.id, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision AS emitida,
       c.nit, c.nombre, c.monto AS total, c.concepto
FROM compras c
WHERE c.es_compra AND NOT COALESCE(c.anulado, false)
  AND NOT EXISTS (SELECT 1 FROM ordenes_compra o WHERE o.compra = c.id)
  AND (COALESCE(c.serie, '') || '-' || COALESCE(c.numero, '') ILIKE '%{0}%' OR c.nit ILIKE '%{0}%'
       OR c.nombre ILIKE '%{0}%' OR c.concepto ILIKE '%{0}%')
ORDER BY c.fecha_emision DESC, c.id DESC
LIMIT 1000
