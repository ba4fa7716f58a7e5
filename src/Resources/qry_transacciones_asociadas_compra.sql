-- The bank transactions (not voided) that pay purchase {0}: numero and fecha first.
SELECT t.numero, t.fecha_emision AS fecha, tc.monto, t.id
FROM transacciones_compras tc
     JOIN transacciones t ON t.id = tc.transaccion
WHERE tc.compra = {0} AND NOT t.anulado
ORDER BY t.fecha_emision, t.id
