-- The bank transactions (not voided) that pay purchase in dollars {0}.
SELECT t.numero, t.fecha_emision AS fecha, tc.monto, t.id
FROM transacciones_compras_dolares tc
     JOIN transacciones t ON t.id = tc.transaccion
WHERE tc.compra = {0} AND NOT t.anulado
ORDER BY t.fecha_emision, t.id
