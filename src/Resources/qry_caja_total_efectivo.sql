-- Cash the system expects in the drawer on the date for the user given ('%' for all): cash paid on the
-- sales that are not voided and on the receipts, plus cash entries, minus cash withdrawals.
SELECT coalesce((SELECT sum(pago_efectivo) FROM ventas WHERE fecha_emision = {0} AND usuario LIKE {1} AND NOT coalesce(anulado, false)), 0)
     + coalesce((SELECT sum(pago_efectivo) FROM recibos_caja WHERE emision = {0} AND usuario LIKE {1}), 0)
     + coalesce((SELECT sum(monto) FROM ingresos_caja WHERE fecha = {0} AND usuario LIKE {1}), 0)
     - coalesce((SELECT sum(monto) FROM salidas_caja WHERE fecha = {0} AND usuario LIKE {1}), 0)
