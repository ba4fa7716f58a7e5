-- The discounts of a sale's lines, in quetzales.
SELECT coalesce(sum(coalesce(descuento, 0)), 0) FROM lineas_ventas WHERE venta = {0}
