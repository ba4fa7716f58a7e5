-- As qry_ventas_por_dia_bodega, costing each product at its last purchase.
SELECT ventas.fecha_emision AS fecha, b.nombre AS bodega, count(DISTINCT ventas.id) AS ventas,
       sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2)) AS total,
       sum(coalesce(l.cantidad, 0) * costo_ultima_compra(l.producto, ventas.fecha_emision)) AS costo
FROM   ventas JOIN lineas_ventas l ON l.venta = ventas.id LEFT JOIN bodegas b ON b.id = ventas.bodega
WHERE  ventas.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(ventas.anulado, false) {2}
GROUP BY ventas.fecha_emision, b.nombre
ORDER BY ventas.fecha_emision, b.nombre
