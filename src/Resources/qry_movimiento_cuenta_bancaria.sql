SELECT t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento, t.nombre, t.concepto,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.conciliada,
       CASE WHEN td.saldo > 0 THEN t.monto ELSE 0 END AS debe,
       CASE WHEN td.saldo < 0 THEN t.monto ELSE 0 END AS haber
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND NOT t.anulado
ORDER BY t.fecha_emision, td.saldo DESC, t.numero, t.id
