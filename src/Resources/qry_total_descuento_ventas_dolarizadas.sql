-- The discounts of a sale's lines, in dollars.
SELECT coalesce(sum(coalesce(descuento_dolares, 0)), 0) FROM lineas_ventas WHERE venta = {0}
