-- Sales between two dates and how far their deliveries went.
SELECT v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nombre, v.monto AS total,
       count(e.id) AS entregas, count(e.id) FILTER (WHERE e.entregado) AS entregadas,
       min(e.fecha_entrega) AS primera_entrega, max(e.fecha_entrega) AS ultima_entrega
FROM   ventas v LEFT JOIN entregas_ventas e ON e.venta = v.id
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY v.id
ORDER BY v.fecha_emision, v.numero
