SELECT b.abreviatura || ' ' || cb.numero AS cuenta, t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion, t.monto, x.asociado, t.monto - x.asociado AS diferencia, t.id,
       t.tipo_documento || ',' || t.id AS hyperlink
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN bancos b ON cb.banco = b.id
     JOIN (SELECT transaccion, sum(monto) AS asociado FROM transacciones_asociaciones GROUP BY transaccion) x ON x.transaccion = t.id
WHERE t.fecha_emision BETWEEN {0} AND {1} AND NOT t.anulado AND x.asociado <> t.monto
ORDER BY cuenta, t.fecha_emision, t.numero
