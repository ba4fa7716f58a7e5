-- Sets the price of each product line of a quotation (the quotation id) to the product's price
-- in the quotation's currency, rounded to the decimals given second.
UPDATE lineas_cotizaciones l SET
       monto = round(CASE WHEN c.es_dolarizada THEN coalesce(p.precio_dolares, 0) * coalesce(nullif(c.tasa, 0), 1) ELSE coalesce(p.precio, 0) END, {1}),
       monto_dolares = round(CASE WHEN c.es_dolarizada THEN coalesce(p.precio_dolares, 0) ELSE coalesce(p.precio, 0) / coalesce(nullif(c.tasa, 0), 1) END, {1})
FROM   cotizaciones c, productos p
WHERE  c.id = l.cotizacion AND p.id = l.producto AND l.cotizacion = {0}
