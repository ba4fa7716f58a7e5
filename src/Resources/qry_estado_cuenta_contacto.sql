SELECT cuentas.venta AS id, cuentas.tipo, cuentas.cliente, cuentas.nombre, cuentas.nit, cuentas.fecha,
       cuentas.vence, cuentas.dias, cuentas.numero, cuentas.total, cuentas.abonado, cuentas.saldo
FROM cuentas_por_cobrar_al({1}) cuentas
WHERE cuentas.cliente IN ({0})
ORDER BY cuentas.nombre, cuentas.fecha, cuentas.numero
