-- Subtotal of a sale in dollars, before discounts.
SELECT coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto_dolares, 0), 2)), 0) FROM lineas_ventas WHERE venta = {0}
