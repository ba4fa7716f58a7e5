SELECT t.id AS id_transaccion, t.tipo_documento, td.nombre AS tipo, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       t.serie, t.numero, t.fecha_emision AS fecha, t.nombre, t.concepto, t.monto,
       m.singular, m.plural, m.signo, ''::text AS monto_letras,
       cb.numero AS cuenta, cb.nombre AS nombre_cuenta, b.nombre AS banco, b.abreviatura AS abreviatura_banco,
       c.nombre AS categoria, t.usuario, t.anulado
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN bancos b ON cb.banco = b.id
     JOIN monedas m ON cb.moneda = m.id
     LEFT JOIN categorias_transacciones c ON t.categoria = c.id
WHERE t.id IN {0}
ORDER BY t.fecha_emision, t.numero
