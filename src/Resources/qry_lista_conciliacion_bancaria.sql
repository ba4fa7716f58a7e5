SELECT t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.monto * td.saldo AS monto, t.id, td.nombre AS tipo
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision <= {1} AND NOT t.conciliada AND NOT t.anulado
ORDER BY t.fecha_emision, t.numero, t.id
