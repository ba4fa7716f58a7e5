-- Quotations issued between two dates.
SELECT c.id, coalesce(c.serie || '-', '') || coalesce(c.numero, '') AS numero, c.fecha_emision AS fecha,
       nombre_cliente(ct.nombres, ct.apellidos, ct.empresa) AS cliente, c.concepto,
       CASE WHEN c.es_dolarizada THEN c.monto_dolares ELSE c.monto END AS total, c.es_dolarizada,
       c.fecha_aprobada, c.fecha_rechazada, c.fecha_anulada,
       coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS venta
FROM   cotizaciones c LEFT JOIN contactos ct ON ct.id = c.cliente LEFT JOIN ventas v ON v.id = c.venta
WHERE  c.fecha_emision BETWEEN {0} AND {1}
ORDER BY c.fecha_emision, c.numero
