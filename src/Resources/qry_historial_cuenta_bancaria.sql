SELECT td.abreviatura || ' ' || coalesce(t.numero, '') AS documento, t.fecha_emision AS fecha,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.monto, t.conciliada,
       coalesce(c.nombre, 'NO ASIGNADA') AS nombre_categoria, t.id, t.anulado, t.tipo_documento
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     LEFT JOIN categorias_transacciones c ON t.categoria = c.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND sign(td.saldo) = {3}
ORDER BY t.fecha_emision, t.numero, t.id
