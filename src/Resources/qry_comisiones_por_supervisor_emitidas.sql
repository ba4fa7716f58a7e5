SELECT vendedores.id, vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS supervisor,
       s.nombres || COALESCE(' ' || NULLIF(s.apellidos, ''), '') AS vendedor,
       sum(b.total) AS total, sum(b.base) AS base, vendedores.comision_supervision AS porcentaje,
       round(sum(b.base) * vendedores.comision_supervision, 2) AS comision
FROM comisiones_base({0}, {1}, TRUE) b
     JOIN vendedores s ON b.vendedor = s.id
     JOIN vendedores ON s.supervisor = vendedores.id
{2}
GROUP BY vendedores.id, vendedores.nombres, vendedores.apellidos, vendedores.comision_supervision, s.id, s.nombres, s.apellidos
ORDER BY supervisor, vendedor
