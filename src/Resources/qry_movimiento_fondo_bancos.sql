SELECT t.fecha_emision AS fecha, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento, t.nombre,
       coalesce(l.observaciones, t.concepto) AS concepto,
       CASE WHEN td.saldo > 0 THEN CASE WHEN f.moneda = 2 THEN l.monto_dolares ELSE l.monto END ELSE 0 END AS debe,
       CASE WHEN td.saldo < 0 THEN CASE WHEN f.moneda = 2 THEN l.monto_dolares ELSE l.monto END ELSE 0 END AS haber
FROM fondos_bancos_lineas l
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
     JOIN transacciones t ON l.transaccion = t.id
     JOIN tipos_documento td ON t.tipo_documento = td.id
WHERE l.fondo_bancos = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND NOT t.anulado
ORDER BY t.fecha_emision, td.saldo DESC, t.numero, l.id
