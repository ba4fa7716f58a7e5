SELECT a.transaccion AS id_transaccion, a.tipo_linea AS tipo, d.numero, d.fecha, d.nombre, d.total, a.monto
FROM transacciones_asociaciones a
     JOIN documentos_transacciones d ON d.tipo_linea = a.tipo_linea AND d.id_doc = a.id_doc
WHERE a.transaccion IN {0}
ORDER BY a.transaccion, d.fecha, d.numero
