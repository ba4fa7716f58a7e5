SELECT a.id, a.id_doc, d.fecha, d.numero, d.nombre, d.total, a.monto AS asociado, a.tipo_linea
FROM transacciones_asociaciones a
     JOIN documentos_transacciones d ON d.tipo_linea = a.tipo_linea AND d.id_doc = a.id_doc
WHERE a.transaccion = {0}
