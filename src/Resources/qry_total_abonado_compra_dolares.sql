-- What the bank transactions (not voided) paid of purchase in dollars {0}.
SELECT SUM(tc.monto)
FROM transacciones_compras_dolares tc
     JOIN transacciones t ON t.id = tc.transaccion
WHERE tc.compra = {0} AND NOT t.anulado
