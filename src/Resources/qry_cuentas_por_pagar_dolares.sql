-- What is owed in dollars to each supplier at {0}.
SELECT nombre, COUNT(*) AS documentos, SUM(monto) AS monto, SUM(saldo) AS saldo
FROM (SELECT c.id AS compra, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision,
       c.fecha_emision + COALESCE(c.vence, 0) AS fecha_vence, c.vence, c.nombre, c.concepto, c.monto,
       c.monto - COALESCE((SELECT SUM(tc.monto) FROM transacciones_compras_dolares tc JOIN transacciones t ON t.id = tc.transaccion
                    WHERE tc.compra = c.id AND NOT t.anulado AND t.fecha_emision <= {0}), 0) AS saldo
FROM compras_dolares c
WHERE NOT COALESCE(c.anulado, false) AND c.fecha_emision <= {0} AND COALESCE(c.vence, 0) > 0) x
WHERE saldo <> 0
GROUP BY nombre
ORDER BY nombre
