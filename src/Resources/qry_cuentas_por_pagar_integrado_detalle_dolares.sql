-- The bank transactions up to {0} that paid the credit purchases in dollars.
SELECT tc.compra, 'Transacción' AS tipo, t.numero, t.fecha_emision AS fecha, tc.monto
FROM transacciones_compras_dolares tc
     JOIN transacciones t ON t.id = tc.transaccion
WHERE NOT t.anulado AND t.fecha_emision <= {0}
ORDER BY 1, 4
