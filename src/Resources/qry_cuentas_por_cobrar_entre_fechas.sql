SELECT cuentas.venta, cuentas.cliente, cuentas.nombre, cuentas.nit, cuentas.numero, cuentas.fecha,
       cuentas.vence, cuentas.dias, cuentas.total, cuentas.abonado, cuentas.saldo, cuentas.vendedor
FROM cuentas_por_cobrar_al({2}) cuentas
WHERE cuentas.fecha BETWEEN {0} AND {1}
ORDER BY cuentas.nombre, cuentas.fecha, cuentas.numero
