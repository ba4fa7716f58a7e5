SELECT id_documento, fecha, tipo, serie, numero, rubro, monto_documento, asignado_proyecto, tipo_documento
FROM historial_proyecto(@proyecto, @del, @al, @sueldos)
ORDER BY fecha, tipo, serie, numero
