-- The purchases and expenses of NIT {0} (not voided) an issued IVA withholding can cover.
SELECT c.id, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision AS fecha, c.monto
FROM compras c
WHERE c.nit = {0} AND NOT COALESCE(c.anulado, false)
ORDER BY c.fecha_emision DESC, c.id DESC
