-- The lines of a consignment receipt (EditarLineasReciboConsignacion).
SELECT l.id, l.cantidad, p.codigo, p.nombre, l.monto AS precio_consignacion,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0), 2) AS subtotal, l.recibo, l.producto AS id_producto
FROM   consignacion_lineas_recibos l JOIN productos p ON p.id = l.producto
WHERE  l.recibo = {0}
ORDER BY l.id
