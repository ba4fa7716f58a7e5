-- Average unit cost without VAT of the purchases of a product (arg2) from arg0 to arg1.
SELECT round(SUM(l.monto / (1 + COALESCE(co.iva, 0))) / NULLIF(SUM(l.cantidad), 0), 4)
FROM lineas_compras l JOIN compras co ON co.id = l.compra
WHERE l.producto = {2} AND co.es_compra AND NOT COALESCE(co.anulado, false)
  AND co.fecha_emision >= {0} AND co.fecha_emision <= {1}
