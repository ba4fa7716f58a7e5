-- A sale's collection requests (SolicitudesCobro); the grid shows the time as a date and time.
SELECT s.id, s.numero, s.fecha_cobro, s.fecha_cobro + s.hora_cobro AS hora_cobro, s.monto
FROM   solicitudes_cobros s
WHERE  s.venta = {0}
ORDER BY s.fecha_cobro, s.hora_cobro, s.id
