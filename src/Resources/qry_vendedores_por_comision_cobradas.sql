SELECT vendedores.id, vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS nombre,
       vendedores.comision AS porcentaje, COALESCE(sum(b.total), 0) AS total, COALESCE(sum(b.base), 0) AS base,
       round(COALESCE(sum(b.base), 0) * vendedores.comision, 2) AS comision
FROM vendedores
     LEFT JOIN comisiones_base({0}, {1}, FALSE) b ON b.vendedor = vendedores.id
{2}
GROUP BY vendedores.id, vendedores.nombres, vendedores.apellidos, vendedores.comision
ORDER BY nombre
