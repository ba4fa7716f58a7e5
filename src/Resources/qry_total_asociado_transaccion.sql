SELECT sum(monto) FROM transacciones_asociaciones WHERE transaccion = {0}
