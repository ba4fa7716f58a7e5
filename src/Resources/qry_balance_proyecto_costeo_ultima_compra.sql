SELECT x.orden, x.grupo, x.concepto, x.presupuestado, x.ejecutado, x.presupuestado - x.ejecutado AS diferencia
FROM (
    SELECT 1 AS orden, 'INGRESOS' AS grupo, 'Contratado' AS concepto, 0::numeric AS presupuestado, coalesce(sum(i.contratado), 0) AS ejecutado
    FROM proyectos_ingresos({1}) i WHERE i.proyecto = {0}
    UNION ALL
    SELECT 2, 'INGRESOS', 'Facturado', 0, coalesce(sum(i.facturado), 0) FROM proyectos_ingresos({1}) i WHERE i.proyecto = {0}
    UNION ALL
    SELECT 3, 'INGRESOS', 'Cobrado', 0, coalesce(sum(i.cobrado), 0) FROM proyectos_ingresos({1}) i WHERE i.proyecto = {0}
    UNION ALL
    SELECT 10 + min(r.orden), 'EGRESOS', r.nombre,
           coalesce((SELECT sum(lp.costo * lp.cantidad) FROM lineas_presupuestos_proyecto lp
                     WHERE lp.proyecto = {0} AND lp.rubro = r.id AND (lp.fecha IS NULL OR lp.fecha <= {1})), 0),
           coalesce((SELECT sum(c.monto) FROM proyectos_costos({1}, true) c WHERE c.proyecto = {0} AND c.rubro = r.id), 0)
    FROM rubros_proyectos r GROUP BY r.id, r.nombre
) x
WHERE x.orden < 10 OR x.presupuestado <> 0 OR x.ejecutado <> 0
ORDER BY x.orden
