-- What was collected between two dates, by method (Cobrado): sales paid at the desk and receipts.
SELECT 'Ventas' AS origen, sum(v.pago_efectivo) AS efectivo, sum(v.pago_tarjeta) AS tarjeta, sum(v.pago_cheque) AS cheque,
       sum(v.pago_dolares) AS dolares
FROM   ventas v
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
UNION ALL
SELECT 'Recibos', sum(r.pago_efectivo), sum(r.pago_tarjeta), sum(r.pago_cheque), sum(r.pago_dolares)
FROM   recibos_caja r
WHERE  r.emision BETWEEN {0} AND {1}
