-- As qry_lineas_impresion_venta, in dollars.
SELECT l.id, coalesce(l.cantidad, 0) AS cantidad, coalesce(p.codigo, '') AS producto,
       coalesce(nullif(l.descripcion, ''), p.nombre, '') AS nombre,
       coalesce(l.monto_dolares, 0) AS precio, coalesce(l.descuento_dolares, 0) AS descuento,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto_dolares, 0) - coalesce(l.descuento_dolares, 0), 2) AS subtotal,
       l.venta
FROM   lineas_ventas l LEFT JOIN productos p ON p.id = l.producto
WHERE  l.venta = {0}
ORDER BY l.id
