-- The documents user {1} entered on date {0} (Operacion); see the view operaciones.
SELECT id, tipo, serie, numero, fecha, nombre, monto, usuario, anulado, tipo_doc, lote_operacion
FROM operaciones
WHERE fecha_operacion = {0} AND usuario = {1}
ORDER BY tipo, serie, numero, id
