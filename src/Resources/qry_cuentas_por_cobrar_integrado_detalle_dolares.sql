SELECT cuentas.venta, a.tipo AS documento, a.fecha, a.numero,
       CASE WHEN v.tasa_dolares > 0 THEN round(a.monto / v.tasa_dolares, 2) ELSE 0 END AS monto
FROM cuentas_por_cobrar_al({0}) cuentas
     JOIN ventas v ON cuentas.venta = v.id
     CROSS JOIN LATERAL abonos_venta(cuentas.venta, {0}) a
WHERE cuentas.es_dolarizada
ORDER BY cuentas.venta, a.fecha
