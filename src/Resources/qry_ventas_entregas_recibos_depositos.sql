-- Sales between two dates with their deliveries, the receipts that pay them and the bank
-- deposits those are tied to.
SELECT v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nombre, v.monto AS total,
       (SELECT string_agg(coalesce(e.numero, e.id::text) || CASE WHEN e.entregado THEN ' (entregada)' ELSE '' END, ', ') FROM entregas_ventas e WHERE e.venta = v.id) AS entregas,
       (SELECT string_agg(r.numero, ', ') FROM lineas_recibos_caja l JOIN recibos_caja r ON r.id = l.recibo_caja WHERE l.venta = v.id) AS recibos,
       (SELECT string_agg(t.numero, ', ') FROM transacciones_ventas tv JOIN transacciones t ON t.id = tv.transaccion WHERE tv.venta = v.id) AS depositos,
       v.tipo_documento || ',' || v.id AS hyperlink
FROM   ventas v
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
ORDER BY v.fecha_emision, v.numero
