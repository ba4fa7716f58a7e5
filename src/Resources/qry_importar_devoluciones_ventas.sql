SELECT {0} AS venta, cantidad, monto, producto FROM devoluciones_ventas WHERE venta = {1} ORDER BY id
