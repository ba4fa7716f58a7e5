-- As qry_lineas_venta_impresion, with price, discount and subtotals in dollars.
SELECT l.id, coalesce(l.cantidad, 0) AS cantidad, coalesce(l.codigo, '') AS codigo,
       coalesce(l.descripcion, '') AS descripcion,
       coalesce(l.monto_dolares, 0) AS precio, coalesce(l.descuento_dolares, 0) AS descuento,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto_dolares, 0) - coalesce(l.descuento_dolares, 0), 2) AS subtotal_neto,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto_dolares, 0) - coalesce(l.descuento_dolares, 0), 2) AS subtotal,
       CASE WHEN l.linea_salida_bodega IS NOT NULL THEN 'Salida de bodega'
            WHEN l.hoja_trabajo IS NOT NULL THEN 'Hoja de trabajo'
            WHEN l.linea_venta IS NOT NULL THEN 'Detalle' ELSE '' END AS origen,
       l.linea_venta, l.linea_salida_bodega AS salida_bodega, l.hoja_trabajo,
       coalesce(l.monto, 0) AS monto, coalesce(l.monto_dolares, 0) AS monto_dolares,
       coalesce(l.descuento_dolares, 0) AS descuento_dolares, l.orden, l.venta
FROM   lineas_ventas_impresion l
WHERE  l.venta = {0}
ORDER BY l.orden, l.id
