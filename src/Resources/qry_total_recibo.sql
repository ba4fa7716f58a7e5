-- What a cash receipt pays: the sum of its lines.
SELECT coalesce(sum(monto), 0) FROM lineas_recibos_caja WHERE recibo_caja = {0}
