-- A client's sales that may take a credit note: those not voided with something left to credit.
SELECT v.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.fecha_emision AS fecha,
       v.monto AS total, v.monto - coalesce((SELECT sum(l.monto) FROM lineas_notas_ventas l WHERE l.venta = v.id), 0) AS saldo
FROM   ventas v
WHERE  v.cliente = {0} AND NOT coalesce(v.anulado, false)
ORDER BY v.fecha_emision DESC, v.numero DESC
