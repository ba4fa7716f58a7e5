-- The deliveries of a day of one type (the date, then the type id), for ConsultaEntregas.
SELECT e.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') || ' / ' || coalesce(e.numero, '') AS numero,
       e.hora_entrega AS hora, e.direccion, coalesce(nullif(e.para, ''), v.nombre) AS nombre,
       coalesce(e.entregado, false) AS entregado, t.nombre AS tipo
FROM   entregas_ventas e JOIN ventas v ON v.id = e.venta LEFT JOIN tipos_entregas t ON t.id = e.tipo
WHERE  e.fecha_entrega = {0} AND e.tipo = {1} AND NOT coalesce(v.anulado, false)
ORDER BY e.hora_entrega NULLS LAST, e.orden, e.id
