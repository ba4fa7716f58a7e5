-- Sales between two dates by origin and product category (then an optional category condition).
SELECT o.nombre AS origen, p.categoria, sum(l.cantidad) AS cantidad,
       sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2)) AS total
FROM   ventas v JOIN lineas_ventas l ON l.venta = v.id JOIN productos p ON p.id = l.producto
       LEFT JOIN origenes_ventas o ON o.id = v.origen
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false) {2}
GROUP BY o.nombre, p.categoria
ORDER BY o.nombre, p.categoria
