-- Unit price of the last purchase of a product (arg0) in a unit (arg1: conversiones_producto id).
SELECT round(l.monto / NULLIF(l.cantidad, 0) * COALESCE((SELECT cantidad FROM conversiones_producto WHERE id = {1}), 1), 4)
FROM lineas_compras l JOIN compras co ON co.id = l.compra
WHERE l.producto = {0} AND NOT COALESCE(co.anulado, false) AND l.cantidad <> 0
ORDER BY co.fecha_emision DESC, l.id DESC LIMIT 1
