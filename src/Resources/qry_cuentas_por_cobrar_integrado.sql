SELECT cuentas.venta, cuentas.cliente, cuentas.nombre, cuentas.nit, cuentas.numero, cuentas.fecha,
       cuentas.vence, cuentas.dias, cuentas.total, cuentas.abonado, cuentas.saldo
FROM cuentas_por_cobrar_al({0}) cuentas
ORDER BY cuentas.nombre, cuentas.fecha, cuentas.numero
