-- Deliveries scheduled between two dates (report header, one row per delivery).
SELECT e.id, e.fecha_entrega, e.hora_entrega, e.numero, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS venta,
       coalesce(nullif(e.para, ''), v.nombre) AS nombre, e.direccion, e.telefono, t.nombre AS tipo,
       r.nombre AS repartidor, coalesce(e.entregado, false) AS entregado, e.observaciones
FROM   entregas_ventas e JOIN ventas v ON v.id = e.venta
       LEFT JOIN tipos_entregas t ON t.id = e.tipo LEFT JOIN repartidores r ON r.id = e.repartidor
WHERE  e.fecha_entrega BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
ORDER BY e.fecha_entrega, e.hora_entrega, e.id
