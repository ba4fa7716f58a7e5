SELECT b.abreviatura || ' ' || cb.numero AS cuenta, t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.monto,
       a.tipo_linea AS tipo, d.numero AS numero_documento, d.fecha AS fecha_documento, d.nombre AS nombre_documento,
       d.total AS total_documento, a.monto AS asociado
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN bancos b ON cb.banco = b.id
     JOIN transacciones_asociaciones a ON a.transaccion = t.id
     JOIN documentos_transacciones d ON d.tipo_linea = a.tipo_linea AND d.id_doc = a.id_doc
WHERE t.cuenta_bancaria IN {0} AND t.fecha_emision BETWEEN {1} AND {2} AND NOT t.anulado
ORDER BY cuenta, t.fecha_emision, t.numero, d.fecha
