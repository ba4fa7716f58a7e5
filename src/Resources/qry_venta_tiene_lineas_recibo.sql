-- True when a cash receipt pays part of the sale.
SELECT EXISTS (SELECT 1 FROM lineas_recibos_caja WHERE venta = {0})
