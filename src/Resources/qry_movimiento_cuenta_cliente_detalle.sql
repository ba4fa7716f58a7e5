SELECT v.id, 'Venta'::text AS tipo, a.tipo AS documento, a.fecha, a.numero, a.monto
FROM ventas v
     CROSS JOIN LATERAL abonos_venta(v.id, {2}) a
WHERE v.cliente IN ({0}) AND NOT COALESCE(v.anulado, false) AND a.fecha BETWEEN {1} AND {2}
ORDER BY v.id, a.fecha, a.numero
