-- Whether a bank transaction (not voided) pays purchase in dollars {0}.
SELECT EXISTS (SELECT 1 FROM transacciones_compras_dolares tc JOIN transacciones t ON t.id = tc.transaccion
               WHERE tc.compra = {0} AND NOT t.anulado)
