SELECT hojas.id, hojas.numero, hojas.fecha_emision, hojas.fecha_fin, hojas.hora_inicio, hojas.hora_fin, hojas.horas,
       hojas.descripcion, hojas.notas, ps.codigo AS codigo_servicio, ps.nombre AS servicio, hojas.precio_servicio,
       round(coalesce(hojas.horas, 0) * coalesce(hojas.precio_servicio, 0), 2) AS total,
       nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado,
       coalesce(nombre_cliente(cl.nombres, cl.apellidos, NULL), nombre_cliente(pc.nombres, pc.apellidos, NULL)) AS cliente,
       p.codigo AS codigo_proyecto, p.descripcion AS proyecto, concat_ws('-', nullif(v.serie, ''), v.numero) AS venta,
       (SELECT string_agg(u.codigo || ' ' || coalesce(u.descripcion, ''), ', ' ORDER BY u.codigo)
        FROM referencias.unidades_hojas uh JOIN referencias.unidades u ON uh.unidad = u.id WHERE uh.hoja_trabajo = hojas.id) AS unidades,
       hojas.usuario
FROM hojas_trabajo hojas
     LEFT JOIN (encargados_servicios e JOIN contactos ce ON e.contacto = ce.id) ON hojas.encargado = e.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
     LEFT JOIN contactos cl ON hojas.cliente = cl.id
     LEFT JOIN proyectos p ON hojas.proyecto = p.id
     LEFT JOIN contactos pc ON p.cliente = pc.id
     LEFT JOIN ventas v ON hojas.venta = v.id
WHERE hojas.id = {0}
