SELECT nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, hojas.fecha_emision AS fecha, hojas.numero,
       coalesce(nombre_cliente(cl.nombres, cl.apellidos, NULL), p.codigo || ' ' || p.descripcion) AS cliente_proyecto,
       ps.nombre AS servicio, hojas.descripcion, hojas.horas, hojas.costo_servicio,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.costo_servicio, 0), 2) AS costo,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2) AS precio
FROM hojas_trabajo hojas
     JOIN encargados_servicios e ON hojas.encargado = e.id
     JOIN contactos ce ON e.contacto = ce.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
     LEFT JOIN contactos cl ON hojas.cliente = cl.id
     LEFT JOIN proyectos p ON hojas.proyecto = p.id
WHERE hojas.fecha_emision BETWEEN {0} AND {1} {2}
ORDER BY encargado, hojas.fecha_emision, hojas.numero
