-- Deliveries not yet made between two dates by delivery person (the dates, then an optional
-- condition on ev.repartidor).
SELECT r.nombre AS repartidor, r.clase, ev.fecha_entrega, ev.hora_entrega, ev.numero,
       coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS venta,
       coalesce(nullif(ev.para, ''), v.nombre) AS nombre, ev.direccion, ev.telefono, coalesce(ev.fallida, false) AS fallida
FROM   entregas_ventas ev JOIN ventas v ON v.id = ev.venta LEFT JOIN repartidores r ON r.id = ev.repartidor
WHERE  ev.fecha_entrega BETWEEN {0} AND {1} AND NOT coalesce(ev.entregado, false) AND NOT coalesce(v.anulado, false) {2}
ORDER BY r.nombre, ev.fecha_entrega, ev.hora_entrega, ev.id
