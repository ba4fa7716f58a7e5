SELECT nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, ps.codigo, ps.nombre AS servicio, count(*) AS hojas,
       sum(coalesce(hojas.horas, 0)) AS horas, sum(round(coalesce(hojas.horas, 0) * coalesce(hojas.costo_servicio, 0), 2)) AS costo,
       sum(round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2)) AS precio
FROM hojas_trabajo hojas
     JOIN encargados_servicios e ON hojas.encargado = e.id
     JOIN contactos ce ON e.contacto = ce.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
WHERE hojas.fecha_emision BETWEEN {0} AND {1} {2}
GROUP BY e.id, ce.nombres, ce.apellidos, ps.codigo, ps.nombre
ORDER BY encargado, ps.codigo
