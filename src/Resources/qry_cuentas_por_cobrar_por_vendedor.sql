SELECT cuentas.id_vendedor, cuentas.vendedor, cuentas.cliente, cuentas.nombre, count(*) AS documentos,
       sum(cuentas.total) AS total, sum(cuentas.abonado) AS abonado, sum(cuentas.saldo) AS saldo
FROM cuentas_por_cobrar_al({0}) cuentas
WHERE TRUE {1}
GROUP BY cuentas.id_vendedor, cuentas.vendedor, cuentas.cliente, cuentas.nombre
ORDER BY cuentas.vendedor, cuentas.nombre
