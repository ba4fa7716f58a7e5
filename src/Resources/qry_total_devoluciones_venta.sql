-- The goods returned on a sale, at the unit price credited, in quetzales.
SELECT coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto, 0), 2)), 0) FROM devoluciones_ventas WHERE venta = {0}
