-- The lines of a consignment receipt as printed (monto is the line's total).
SELECT l.cantidad, p.codigo, p.nombre, round(coalesce(l.monto, 0) / nullif(l.cantidad, 0), 2) AS precio, l.monto AS subtotal
FROM   consignacion_lineas_recibos l JOIN productos p ON p.id = l.producto
WHERE  l.recibo = {0}
ORDER BY l.id
