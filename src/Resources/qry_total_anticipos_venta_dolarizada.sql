-- The advances applied to a dollar sale, converted at the sale's exchange rate.
SELECT coalesce(sum(round(coalesce(r.monto, 0) / nullif(v.tasa_dolares, 0), 2)), 0)
FROM   recibos_caja r JOIN ventas v ON v.id = r.venta
WHERE  r.venta = {0} AND r.es_anticipo
