-- A sale's lines as printed when it has no print detail. Ordinals are fixed: 1 cantidad,
-- 2 producto (code), 3 nombre, 4 precio, 5 descuento, 6 subtotal, 7 venta.
SELECT l.id, coalesce(l.cantidad, 0) AS cantidad, coalesce(p.codigo, '') AS producto,
       coalesce(nullif(l.descripcion, ''), p.nombre, '') AS nombre,
       coalesce(l.monto, 0) AS precio, coalesce(l.descuento, 0) AS descuento,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2) AS subtotal,
       l.venta
FROM   lineas_ventas l LEFT JOIN productos p ON p.id = l.producto
WHERE  l.venta = {0}
ORDER BY l.id
