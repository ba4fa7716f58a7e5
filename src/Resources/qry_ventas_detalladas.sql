-- Every sale line between two dates (then an optional condition on ventas.bodega).
SELECT ventas.fecha_emision AS fecha, coalesce(ventas.serie || '-', '') || coalesce(ventas.numero, '') AS numero, ventas.nombre,
       b.nombre AS bodega, p.codigo, coalesce(nullif(l.descripcion, ''), p.nombre) AS producto, l.cantidad, l.monto AS precio,
       l.descuento, round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2) AS subtotal
FROM   ventas JOIN lineas_ventas l ON l.venta = ventas.id LEFT JOIN productos p ON p.id = l.producto
       LEFT JOIN bodegas b ON b.id = ventas.bodega
WHERE  ventas.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(ventas.anulado, false) {2}
ORDER BY ventas.fecha_emision, ventas.serie, ventas.numero, l.id
