SELECT max(precio) FROM (SELECT * FROM (
-- Purchase prices of a product (arg0) from arg1 to arg2: the unit price without VAT.
SELECT co.id, co.numero, COALESCE(co.nombre, trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, ''))) AS contacto, co.fecha_emision AS fecha,
       l.cantidad, CASE WHEN l.cantidad <> 0 THEN round(l.monto / (1 + COALESCE(co.iva, 0)) / l.cantidad, 4) ELSE 0 END AS precio,
       l.monto_descontado AS descuento, l.monto AS total,
       NULL::numeric AS costo_venta, NULL::numeric AS utilidad,
       COALESCE(co.anulado, false) AS anulado
FROM lineas_compras l JOIN compras co ON co.id = l.compra LEFT JOIN contactos c ON c.id = co.proveedor
WHERE l.producto = {0} AND co.es_compra AND co.fecha_emision >= {1} AND co.fecha_emision <= {2}
) h WHERE NOT h.anulado) x
