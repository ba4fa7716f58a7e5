-- True when the cash receipt is linked to bank transactions.
SELECT EXISTS (SELECT 1 FROM transacciones_recibos WHERE recibo = {0})
