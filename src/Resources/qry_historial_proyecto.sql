SELECT id_documento, fecha, tipo, serie, numero, rubro, monto_documento, asignado_proyecto, tipo_documento
FROM historial_proyecto(@p0, @p1::date, @p2::date, @p3)
ORDER BY fecha, tipo, serie, numero
