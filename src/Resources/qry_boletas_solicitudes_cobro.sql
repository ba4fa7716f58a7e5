-- Collection requests due between two dates, with the sale and the client to visit.
SELECT s.id, s.numero, s.fecha_cobro, s.hora_cobro, s.monto, s.direccion, s.observaciones,
       coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS venta, v.nombre, v.nit, v.telefono, v.monto AS total_venta
FROM   solicitudes_cobros s JOIN ventas v ON v.id = s.venta
WHERE  s.fecha_cobro BETWEEN {0} AND {1}
ORDER BY s.fecha_cobro, s.hora_cobro, s.id
