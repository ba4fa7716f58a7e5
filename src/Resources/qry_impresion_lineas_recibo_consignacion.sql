-- The lines of a consignment receipt as printed.
SELECT l.cantidad, p.codigo, p.nombre, l.monto AS precio, round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0), 2) AS subtotal
FROM   consignacion_lineas_recibos l JOIN productos p ON p.id = l.producto
WHERE  l.recibo = {0}
ORDER BY l.id
