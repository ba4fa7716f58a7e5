-- A quotation's lines (the quotation id, then an optional extra condition on
-- lineas_cotizaciones). Ordinals 1 cantidad and 3 nombre are read by position; precio,
-- descuento and total are in the quotation's currency.
SELECT lineas_cotizaciones.id, lineas_cotizaciones.cantidad, coalesce(p.codigo, '') AS producto,
       coalesce(nullif(lineas_cotizaciones.descripcion, ''), p.nombre, '') AS nombre,
       lineas_cotizaciones.grupo, coalesce(p.codigo, '') AS codigo,
       CASE WHEN c.es_dolarizada THEN lineas_cotizaciones.monto_dolares ELSE lineas_cotizaciones.monto END AS precio,
       CASE WHEN c.es_dolarizada THEN lineas_cotizaciones.descuento_dolares ELSE lineas_cotizaciones.descuento END AS descuento,
       round(coalesce(lineas_cotizaciones.cantidad, 0) * CASE WHEN c.es_dolarizada THEN coalesce(lineas_cotizaciones.monto_dolares, 0) ELSE coalesce(lineas_cotizaciones.monto, 0) END
             - CASE WHEN c.es_dolarizada THEN coalesce(lineas_cotizaciones.descuento_dolares, 0) ELSE coalesce(lineas_cotizaciones.descuento, 0) END, 2) AS total,
       coalesce(lineas_cotizaciones.producto, 0) AS id_producto, lineas_cotizaciones.observaciones,
       coalesce(lineas_cotizaciones.monto, 0) AS precio_quetzales, coalesce(lineas_cotizaciones.monto_dolares, 0) AS precio_dolares,
       coalesce(lineas_cotizaciones.descuento, 0) AS descuento_quetzales, coalesce(lineas_cotizaciones.descuento_dolares, 0) AS descuento_dolares,
       lineas_cotizaciones.orden, lineas_cotizaciones.presupuesto_fob, lineas_cotizaciones.presupuesto_fob_dolares
FROM   lineas_cotizaciones JOIN cotizaciones c ON c.id = lineas_cotizaciones.cotizacion
       LEFT JOIN productos p ON p.id = lineas_cotizaciones.producto
WHERE  lineas_cotizaciones.cotizacion = {0} {1}
ORDER BY lineas_cotizaciones.grupo NULLS FIRST, lineas_cotizaciones.orden, lineas_cotizaciones.id
