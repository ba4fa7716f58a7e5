-- The purchase orders of supplier {0} not yet billed in a purchase.
SELECT o.id, COALESCE(o.serie || '-', '') || COALESCE(o.numero, '') AS numero, o.fecha_emision AS fecha,
       CASE WHEN o.es_dolarizada THEN o.monto_dolares ELSE o.monto END AS monto, o.es_dolarizada
FROM ordenes_compra o
WHERE o.proveedor = {0} AND o.compra IS NULL AND NOT COALESCE(o.anulado, false)
ORDER BY o.fecha_emision, o.id
