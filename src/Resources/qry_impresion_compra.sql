-- What purchase {0} prints ("Datos"): the document and one row per line.
SELECT c.id, c.serie, c.numero, c.fecha_emision, c.nit, c.nombre, c.direccion, c.concepto, c.monto AS total,
       p.codigo, p.nombre AS producto, u.nombre AS unidades, b.nombre AS bodega, l.cantidad,
       CASE WHEN l.cantidad <> 0 THEN round(l.monto / l.cantidad, 4) ELSE l.monto END AS precio,
       l.monto AS subtotal, l.observaciones
FROM compras c
     JOIN lineas_compras l ON l.compra = c.id
     LEFT JOIN productos p ON p.id = l.producto
     LEFT JOIN conversiones_producto u ON u.id = l.unidades_conversion
     LEFT JOIN bodegas b ON b.id = l.bodega
WHERE c.id = {0}
ORDER BY l.orden, l.id
