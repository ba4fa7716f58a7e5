-- A warehouse exit to print, valued at the last purchase cost up to its date.
SELECT p.codigo, p.nombre, p.categoria, l.cantidad, COALESCE((SELECT round(lc.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(lc.cantidad, 0), 4) FROM lineas_compras lc JOIN compras co ON co.id = lc.compra WHERE lc.producto = l.producto AND co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision <= {1} ORDER BY co.fecha_emision DESC, lc.id DESC LIMIT 1), 0) AS costo,
       round(l.cantidad * COALESCE((SELECT round(lc.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(lc.cantidad, 0), 4) FROM lineas_compras lc JOIN compras co ON co.id = lc.compra WHERE lc.producto = l.producto AND co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision <= {1} ORDER BY co.fecha_emision DESC, lc.id DESC LIMIT 1), 0), 2) AS total
FROM lineas_salida_bodega l JOIN salidas_bodega s ON s.id = l.salida_bodega JOIN productos p ON p.id = l.producto
WHERE l.salida_bodega = {0}
ORDER BY p.codigo
