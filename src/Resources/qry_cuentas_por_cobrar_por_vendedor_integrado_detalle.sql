SELECT ventas.id AS venta, a.tipo AS documento, a.fecha, a.numero, a.monto
FROM cuentas_por_cobrar_al({0}) cuentas
     JOIN ventas ON cuentas.venta = ventas.id
     CROSS JOIN LATERAL abonos_venta(ventas.id, {0}) a
WHERE TRUE {1}
ORDER BY ventas.id, a.fecha
