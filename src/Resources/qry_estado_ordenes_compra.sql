-- Purchase orders issued from {0} to {1} and how far each got.
SELECT o.id, COALESCE(o.serie || '-', '') || COALESCE(o.numero, '') AS numero, o.fecha_emision,
       nombre_cliente(c.nombres, c.apellidos, c.empresa) AS proveedor,
       CASE WHEN o.es_dolarizada THEN o.monto_dolares ELSE o.monto END AS monto, o.es_dolarizada,
       CASE WHEN o.anulado THEN 'Anulada'
            WHEN o.compra IS NOT NULL THEN 'Facturada'
            WHEN o.fecha_finalizada IS NOT NULL THEN 'Finalizada'
            WHEN o.fecha_recepcion IS NOT NULL THEN 'Recibida'
            WHEN o.fecha_envio IS NOT NULL THEN 'Enviada'
            WHEN o.fecha_aprobacion IS NOT NULL THEN 'Aprobada'
            ELSE 'Emitida' END AS estado,
       COALESCE(cp.serie || '-', '') || COALESCE(cp.numero, '') AS compra, 'OC/' || o.id AS hyperlink
FROM ordenes_compra o
     LEFT JOIN contactos c ON c.id = o.proveedor
     LEFT JOIN compras cp ON cp.id = o.compra
WHERE o.fecha_emision BETWEEN {0} AND {1}
ORDER BY o.fecha_emision, o.id
