-- Whether a bank transaction (not voided) pays purchase {0}.
SELECT EXISTS (SELECT 1 FROM transacciones_compras tc JOIN transacciones t ON t.id = tc.transaccion
               WHERE tc.compra = {0} AND NOT t.anulado)
