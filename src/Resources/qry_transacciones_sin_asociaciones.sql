SELECT b.abreviatura || ' ' || cb.numero AS cuenta, t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.monto, t.id,
       t.tipo_documento || ',' || t.id AS hyperlink
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN bancos b ON cb.banco = b.id
WHERE t.fecha_emision BETWEEN {0} AND {1} AND NOT t.anulado
  AND NOT EXISTS (SELECT 1 FROM transacciones_asociaciones a WHERE a.transaccion = t.id)
ORDER BY cuenta, t.fecha_emision, t.numero
