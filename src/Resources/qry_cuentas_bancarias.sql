SELECT cb.id, cb.orden, b.abreviatura, cb.numero, cb.nombre, m.abreviatura AS moneda,
       coalesce(s.saldo_real, 0) AS saldo, coalesce(s.saldo_banco, 0) AS saldo_banco, cb.banco,
       coalesce(cb.formato_cheques, '') <> '' AS tiene_formato_cheques,
       coalesce(cb.formato_otros, '') <> '' AS tiene_formato_otros
FROM cuentas_bancarias cb
     JOIN bancos b ON cb.banco = b.id
     JOIN monedas m ON cb.moneda = m.id
     LEFT JOIN saldos_cuentas_bancarias({0}) s ON s.cuenta = cb.id
ORDER BY cb.orden, cb.numero
