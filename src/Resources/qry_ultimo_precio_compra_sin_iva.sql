-- Unit price without VAT of the last purchase of a product (arg0).
SELECT round(l.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(l.cantidad, 0), 4)
FROM lineas_compras l JOIN compras co ON co.id = l.compra
WHERE l.producto = {0} AND co.es_compra AND NOT COALESCE(co.anulado, false) AND l.cantidad <> 0
ORDER BY co.fecha_emision DESC, l.id DESC LIMIT 1
