SELECT t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento, td.nombre AS tipo,
       t.nombre, t.concepto, descripcion_transaccion(t.nombre, t.concepto) AS descripcion,
       t.monto * td.saldo AS monto, t.tipo_documento IN (7, 8) AS es_nota
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision <= {1} AND NOT t.conciliada AND NOT t.anulado
ORDER BY t.tipo_documento IN (7, 8), t.fecha_emision, t.numero, t.id
