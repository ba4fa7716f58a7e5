SELECT p.id AS proyecto, p.codigo, p.descripcion AS proyecto_descripcion, k.id, k.fecha_emision AS fecha,
       k.numero, k.descripcion, k.monto, k.monto_descontado,
       concat_ws(' ', v.serie, v.numero) AS venta, v.fecha_emision AS fecha_venta,
       CASE WHEN v.id IS NULL THEN NULL ELSE v.monto - saldo_venta(v.id, {2}) END AS cobrado,
       CASE WHEN v.id IS NULL THEN NULL ELSE saldo_venta(v.id, {2}) END AS saldo
FROM proyectos p
     JOIN contratos k ON k.proyecto = p.id
     LEFT JOIN ventas v ON k.venta = v.id AND NOT COALESCE(v.anulado, false)
WHERE p.cliente = {0} AND k.fecha_emision BETWEEN {1} AND {2}
ORDER BY p.codigo, k.fecha_emision, k.numero
