SELECT sum(t.monto)
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND sign(td.saldo) = {3} AND NOT t.anulado
