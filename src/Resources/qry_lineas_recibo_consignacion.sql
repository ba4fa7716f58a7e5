-- The lines of a consignment receipt (EditarLineasReciboConsignacion): monto is the line's total,
-- the unit price is worked back from it.
SELECT l.id, l.cantidad, p.codigo, p.nombre, round(coalesce(l.monto, 0) / nullif(l.cantidad, 0), 2) AS precio_consignacion,
       l.monto AS subtotal, l.recibo, l.producto AS id_producto
FROM   consignacion_lineas_recibos l JOIN productos p ON p.id = l.producto
WHERE  l.recibo = {0}
ORDER BY l.id
