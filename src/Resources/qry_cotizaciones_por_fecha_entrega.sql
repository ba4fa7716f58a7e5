-- Quotations to be delivered between two dates.
SELECT c.id, coalesce(c.serie || '-', '') || coalesce(c.numero, '') AS numero, c.fecha_entrega,
       nombre_cliente(ct.nombres, ct.apellidos, ct.empresa) AS cliente, c.concepto, c.entrega,
       c.observaciones_entrega, CASE WHEN c.es_dolarizada THEN c.monto_dolares ELSE c.monto END AS total
FROM   cotizaciones c LEFT JOIN contactos ct ON ct.id = c.cliente
WHERE  c.fecha_entrega BETWEEN {0} AND {1}
ORDER BY c.fecha_entrega, c.numero
