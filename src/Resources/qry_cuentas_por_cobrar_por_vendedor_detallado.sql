SELECT cuentas.id_vendedor, cuentas.vendedor, cuentas.venta, cuentas.cliente, cuentas.nombre, cuentas.numero,
       cuentas.fecha, cuentas.vence, cuentas.dias, cuentas.total, cuentas.abonado, cuentas.saldo
FROM cuentas_por_cobrar_al({0}) cuentas
WHERE TRUE {1}
ORDER BY cuentas.vendedor, cuentas.nombre, cuentas.fecha
