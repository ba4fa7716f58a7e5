-- As qry_ultimo_precio_compra (arg0 product, arg1 unit), leaving out purchase arg2, up to arg3.
SELECT round(l.monto / NULLIF(l.cantidad, 0) * COALESCE((SELECT cantidad FROM conversiones_producto WHERE id = {1}), 1), 4)
FROM lineas_compras l JOIN compras co ON co.id = l.compra
WHERE l.producto = {0} AND co.id IS DISTINCT FROM {2} AND co.fecha_emision <= {3}
  AND NOT COALESCE(co.anulado, false) AND l.cantidad <> 0
ORDER BY co.fecha_emision DESC, l.id DESC LIMIT 1
