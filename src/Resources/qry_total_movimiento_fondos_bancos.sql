SELECT sum(CASE WHEN f.moneda = 2 THEN l.monto_dolares ELSE l.monto END)
FROM fondos_bancos_lineas l
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
     JOIN transacciones t ON l.transaccion = t.id
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE l.fondo_bancos = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND sign(td.saldo) = {3} AND NOT t.anulado
