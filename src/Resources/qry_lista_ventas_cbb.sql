-- The sales of a client (first value) that a cash receipt (second value) may pay: those not
-- voided with a balance left, and those the receipt already pays.
SELECT v.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.fecha_emision AS fecha,
       v.monto AS total, coalesce((SELECT sum(x.total) FROM cuentas_por_cobrar x WHERE x.venta = v.id), 0) AS saldo
FROM   ventas v
WHERE  v.cliente = {0} AND NOT coalesce(v.anulado, false)
  AND (coalesce((SELECT sum(x.total) FROM cuentas_por_cobrar x WHERE x.venta = v.id), 0) > 0
       OR EXISTS (SELECT 1 FROM lineas_recibos_caja l WHERE l.venta = v.id AND l.recibo_caja = {1}))
ORDER BY v.fecha_emision, v.numero
