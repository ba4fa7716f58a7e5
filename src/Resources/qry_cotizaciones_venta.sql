-- The quotations linked to a sale (EditarCotizacionesVenta).
SELECT c.id, coalesce(c.serie || '-', '') || coalesce(c.numero, '') AS numero, c.fecha_emision AS fecha,
       CASE WHEN c.es_dolarizada THEN c.monto_dolares ELSE c.monto END AS monto, c.concepto
FROM   cotizaciones c
WHERE  c.venta = {0}
ORDER BY c.fecha_emision, c.numero
