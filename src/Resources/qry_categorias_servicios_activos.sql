SELECT cs.id, cs.orden, p.nombre, p.codigo, cs.servicio
FROM categorias_servicios cs
     JOIN productos p ON cs.servicio = p.id
WHERE NOT coalesce(p.desactivado, false)
ORDER BY cs.orden, p.nombre
