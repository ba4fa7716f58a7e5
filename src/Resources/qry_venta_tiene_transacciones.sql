-- True when the sale is linked to bank transactions.
SELECT EXISTS (SELECT 1 FROM transacciones_ventas WHERE venta = {0})
