SELECT vd.id, vd.nombres || COALESCE(' ' || NULLIF(vd.apellidos, ''), '') AS nombre,
       COALESCE(sum(b.total), 0) AS total, COALESCE(sum(b.base), 0) AS base,
       round(COALESCE(sum(b.base), 0) * vd.comision, 2) AS comision
FROM vendedores vd
     LEFT JOIN comisiones_base({0}, {1}, FALSE) b ON b.vendedor = vd.id
GROUP BY vd.id, vd.nombres, vd.apellidos, vd.comision
ORDER BY nombre
