-- The sales a credit note credits (EditarLineasNotaVenta).
SELECT l.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.fecha_emision AS fecha,
       v.monto AS total_venta, l.monto, l.nota_venta, l.venta
FROM   lineas_notas_ventas l JOIN ventas v ON v.id = l.venta
WHERE  l.nota_venta = {0}
ORDER BY l.id
