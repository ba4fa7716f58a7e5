-- The purchases and expenses of supplier NIT {0} that a supplier note can refer to.
SELECT c.id, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision AS fecha, c.monto
FROM compras c
WHERE c.nit = {0} AND NOT COALESCE(c.anulado, false)
ORDER BY c.fecha_emision DESC, c.id DESC
