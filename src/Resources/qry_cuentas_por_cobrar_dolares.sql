SELECT cuentas.cliente, cuentas.nombre, cuentas.nit, count(*) AS documentos,
       sum(cuentas.total_dolares) AS total, sum(cuentas.saldo_dolares) AS saldo
FROM cuentas_por_cobrar_al({0}) cuentas
WHERE cuentas.es_dolarizada
GROUP BY cuentas.cliente, cuentas.nombre, cuentas.nit
ORDER BY cuentas.nombre
