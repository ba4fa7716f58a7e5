SELECT cuentas.venta, a.tipo AS documento, a.fecha, a.numero, a.monto
FROM cuentas_por_cobrar_al({0}) cuentas
     CROSS JOIN LATERAL abonos_venta(cuentas.venta, {0}) a
ORDER BY cuentas.venta, a.fecha
