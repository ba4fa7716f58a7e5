SELECT cuentas.cliente, cuentas.nombre,
       sum(CASE WHEN cuentas.dias <= 0 THEN cuentas.saldo ELSE 0 END) AS corriente,
       sum(CASE WHEN cuentas.dias BETWEEN 1 AND 30 THEN cuentas.saldo ELSE 0 END) AS de_1_a_30,
       sum(CASE WHEN cuentas.dias BETWEEN 31 AND 60 THEN cuentas.saldo ELSE 0 END) AS de_31_a_60,
       sum(CASE WHEN cuentas.dias BETWEEN 61 AND 90 THEN cuentas.saldo ELSE 0 END) AS de_61_a_90,
       sum(CASE WHEN cuentas.dias > 90 THEN cuentas.saldo ELSE 0 END) AS mas_de_90,
       sum(cuentas.saldo) AS total
FROM cuentas_por_cobrar_al({0}) cuentas
WHERE cuentas.cliente IN ({1})
GROUP BY cuentas.cliente, cuentas.nombre
ORDER BY cuentas.nombre
