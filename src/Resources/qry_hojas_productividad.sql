SELECT nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, count(*) AS hojas, sum(coalesce(hojas.horas, 0)) AS horas,
       sum(coalesce(hojas.horas, 0)) FILTER (WHERE hojas.proyecto IS NOT NULL) AS horas_proyectos,
       sum(coalesce(hojas.horas, 0)) FILTER (WHERE hojas.cliente IS NOT NULL) AS horas_clientes,
       sum(round(coalesce(hojas.horas, 0) * coalesce(hojas.costo_servicio, 0), 2)) AS costo,
       sum(round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2)) AS precio
FROM hojas_trabajo hojas
     JOIN encargados_servicios e ON hojas.encargado = e.id
     JOIN contactos ce ON e.contacto = ce.id
WHERE hojas.fecha_emision BETWEEN {0} AND {1}
GROUP BY e.id, ce.nombres, ce.apellidos
ORDER BY encargado
