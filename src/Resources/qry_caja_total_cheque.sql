-- Cheque payments on the date for the user given ('%' for all), on the sales that are not voided and on the
-- receipts.
SELECT coalesce((SELECT sum(pago_cheque) FROM ventas WHERE fecha_emision = {0} AND usuario LIKE {1} AND NOT coalesce(anulado, false)), 0)
     + coalesce((SELECT sum(pago_cheque) FROM recibos_caja WHERE emision = {0} AND usuario LIKE {1}), 0)
