SELECT cuentas.venta, cuentas.cliente, cuentas.nombre, cuentas.nit, cuentas.numero, cuentas.fecha,
       cuentas.vence, cuentas.dias, cuentas.total_dolares AS total, cuentas.saldo_dolares AS saldo
FROM cuentas_por_cobrar_al({0}) cuentas
WHERE cuentas.es_dolarizada
ORDER BY cuentas.nombre, cuentas.fecha, cuentas.numero
