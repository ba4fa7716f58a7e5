SELECT nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, p.codigo || ' ' || p.descripcion AS proyecto, p.fecha_fin,
       hojas.fecha_emision AS fecha, hojas.numero, ps.nombre AS servicio, hojas.descripcion, hojas.horas,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.costo_servicio, 0), 2) AS costo,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2) AS precio
FROM hojas_trabajo hojas
     JOIN proyectos p ON hojas.proyecto = p.id
     JOIN encargados_servicios e ON hojas.encargado = e.id
     JOIN contactos ce ON e.contacto = ce.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
WHERE p.fecha_fin BETWEEN {0} AND {1} {2}
ORDER BY encargado, p.codigo, hojas.fecha_emision
