SELECT cuentas.venta AS id, cuentas.tipo, a.tipo AS documento, a.fecha, a.numero, a.monto
FROM cuentas_por_cobrar_al({1}) cuentas
     CROSS JOIN LATERAL abonos_venta(cuentas.venta, {1}) a
WHERE cuentas.cliente IN ({0})
ORDER BY cuentas.venta, a.fecha, a.numero
