SELECT cuentas.cliente, cuentas.nombre, cuentas.nit, count(*) AS documentos,
       sum(cuentas.total) AS total, sum(cuentas.abonado) AS abonado, sum(cuentas.saldo) AS saldo
FROM cuentas_por_cobrar_al({0}) cuentas
GROUP BY cuentas.cliente, cuentas.nombre, cuentas.nit
ORDER BY cuentas.nombre
