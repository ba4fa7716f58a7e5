SELECT p.id, p.codigo, p.descripcion, p.fecha_inicio, p.fecha_fin,
       COALESCE(sum(k.monto), 0) AS contratado,
       COALESCE(sum(k.monto_descontado), 0) AS descontado,
       COALESCE(sum(v.monto) FILTER (WHERE v.fecha_emision <= {1}), 0) AS facturado,
       COALESCE(sum(v.monto - saldo_venta(v.id, {1})) FILTER (WHERE v.fecha_emision <= {1}), 0) AS cobrado,
       COALESCE(sum(k.monto), 0) - COALESCE(sum(v.monto) FILTER (WHERE v.fecha_emision <= {1}), 0) AS por_facturar,
       COALESCE(sum(saldo_venta(v.id, {1})) FILTER (WHERE v.fecha_emision <= {1}), 0) AS por_cobrar
FROM proyectos p
     JOIN contratos k ON k.proyecto = p.id AND k.fecha_emision <= {1}
     LEFT JOIN ventas v ON k.venta = v.id AND NOT COALESCE(v.anulado, false)
WHERE p.cliente = {0}
GROUP BY p.id, p.codigo, p.descripcion, p.fecha_inicio, p.fecha_fin
ORDER BY p.codigo
