-- True when the sale has deliveries.
SELECT EXISTS (SELECT 1 FROM entregas_ventas WHERE venta = {0})
