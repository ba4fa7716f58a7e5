SELECT count(*) FROM transacciones_asociaciones WHERE transaccion = {0}
