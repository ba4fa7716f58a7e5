WITH reglas AS (
    SELECT COALESCE(bool_or(descontar_iva), false) AS iva, COALESCE(bool_or(descontar_isr), false) AS isr
    FROM reglas_comisiones WHERE id = 1
), montos AS (
    SELECT p.id AS proyecto, CASE WHEN v.monto <> 0 THEN round(lvp.monto * (v.monto - saldo_venta(v.id, {1})) / v.monto, 2) ELSE 0 END AS total, v.iva
    FROM proyectos p
         JOIN lineas_ventas_proyectos lvp ON lvp.proyecto = p.id
         JOIN ventas v ON lvp.venta = v.id AND NOT COALESCE(v.anulado, false)
    WHERE p.fecha_fin BETWEEN {0} AND {1}
)
SELECT vendedores.id, vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS vendedor,
       p.id AS proyecto, p.codigo, p.descripcion, p.fecha_fin,
       COALESCE(sum(m.total), 0) AS total,
       COALESCE(sum(round(m.total / CASE WHEN r.iva THEN 1 + COALESCE(m.iva, 0) ELSE 1 END
                            * CASE WHEN r.iva AND r.isr THEN 0.95 ELSE 1 END, 2)), 0) AS base,
       p.comision_vendedor AS porcentaje,
       round(COALESCE(sum(round(m.total / CASE WHEN r.iva THEN 1 + COALESCE(m.iva, 0) ELSE 1 END
                                  * CASE WHEN r.iva AND r.isr THEN 0.95 ELSE 1 END, 2)), 0) * COALESCE(p.comision_vendedor, 0), 2) AS comision
FROM proyectos p
     JOIN vendedores ON p.vendedor = vendedores.id
     LEFT JOIN montos m ON m.proyecto = p.id
     CROSS JOIN reglas r
{2}
GROUP BY vendedores.id, vendedores.nombres, vendedores.apellidos, p.id, p.codigo, p.descripcion, p.fecha_fin, p.comision_vendedor
HAVING p.fecha_fin BETWEEN {0} AND {1}
ORDER BY vendedor, p.codigo
