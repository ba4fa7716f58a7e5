-- The goods returned on a dollar sale, converted at the sale's exchange rate.
SELECT coalesce(sum(round(coalesce(d.cantidad, 0) * coalesce(d.monto, 0) / nullif(v.tasa_dolares, 0), 2)), 0)
FROM   devoluciones_ventas d JOIN ventas v ON v.id = d.venta
WHERE  d.venta = {0}
