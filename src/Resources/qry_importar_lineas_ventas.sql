SELECT {0} AS venta, cantidad, monto, descuento, descripcion, producto FROM lineas_ventas WHERE venta = {1} ORDER BY id
