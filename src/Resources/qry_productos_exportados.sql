SELECT * FROM productos WHERE id IN (SELECT DISTINCT producto FROM lineas_ventas WHERE venta IN {0} UNION SELECT DISTINCT producto FROM devoluciones_ventas WHERE venta IN {0})
