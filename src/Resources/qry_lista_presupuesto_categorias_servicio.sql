SELECT cs.id, p.codigo, p.nombre, coalesce(p.costo_servicio, 0) AS costo
FROM categorias_servicios cs
     JOIN productos p ON cs.servicio = p.id
WHERE NOT coalesce(p.desactivado, false)
ORDER BY cs.orden, p.nombre
