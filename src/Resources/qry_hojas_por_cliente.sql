SELECT nombre_cliente(cl.nombres, cl.apellidos, NULL) AS cliente, hojas.fecha_emision AS fecha, hojas.numero,
       nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, ps.nombre AS servicio, hojas.descripcion, hojas.horas,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2) AS precio,
       CASE WHEN hojas.venta IS NOT NULL THEN 'Cobrada' WHEN hojas.cobrada THEN 'Por cobrar' ELSE 'No cobrada' END AS estado
FROM hojas_trabajo hojas
     JOIN contactos cl ON hojas.cliente = cl.id
     LEFT JOIN (encargados_servicios e JOIN contactos ce ON e.contacto = ce.id) ON hojas.encargado = e.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
WHERE hojas.fecha_emision BETWEEN {0} AND {1} {2}
ORDER BY cliente, hojas.fecha_emision, hojas.numero
