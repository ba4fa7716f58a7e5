-- Subtotal of a sale in quetzales, before discounts: the sum of quantity times unit price.
SELECT coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto, 0), 2)), 0) FROM lineas_ventas WHERE venta = {0}
