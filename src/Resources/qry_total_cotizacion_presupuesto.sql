-- The total cost of a quotation's budget.
SELECT coalesce(sum(round(coalesce(cantidad, 0) * coalesce(costo, 0), 2)), 0) FROM lineas_cotizaciones_presupuesto WHERE cotizacion = {0}
