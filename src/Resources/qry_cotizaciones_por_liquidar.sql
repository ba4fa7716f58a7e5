-- A client's quotations not yet turned into a sale (BusquedaCotizaciones).
SELECT c.id, c.fecha_emision AS fecha, coalesce(c.serie || '-', '') || coalesce(c.numero, '') AS numero,
       c.concepto
FROM   cotizaciones c
WHERE  c.cliente = {0} AND c.venta IS NULL AND c.fecha_anulada IS NULL
ORDER BY c.fecha_emision DESC, c.numero
