-- The sales of NIT {0} (not voided) a received IVA withholding can cover.
SELECT v.id, COALESCE(v.serie || '-', '') || COALESCE(v.numero, '') AS numero, v.fecha_emision AS fecha, v.monto
FROM ventas v
WHERE v.nit = {0} AND NOT COALESCE(v.anulado, false)
ORDER BY v.fecha_emision DESC, v.id DESC
