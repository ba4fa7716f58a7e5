-- Products sold by day between two dates.
SELECT v.fecha_emision AS fecha, p.codigo, coalesce(nullif(l.descripcion, ''), p.nombre) AS nombre, sum(l.cantidad) AS cantidad,
       sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2)) AS total
FROM   ventas v JOIN lineas_ventas l ON l.venta = v.id LEFT JOIN productos p ON p.id = l.producto
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY v.fecha_emision, p.codigo, 3
ORDER BY v.fecha_emision, 3
