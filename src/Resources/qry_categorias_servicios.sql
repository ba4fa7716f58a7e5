SELECT cs.id, cs.orden, p.nombre, p.codigo, cs.servicio, p.desactivado
FROM categorias_servicios cs
     JOIN productos p ON cs.servicio = p.id
ORDER BY cs.orden, p.nombre
