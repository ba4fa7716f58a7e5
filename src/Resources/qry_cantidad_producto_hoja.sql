SELECT sum(coalesce(h.horas, 0))
FROM hojas_trabajo h
     JOIN categorias_servicios cs ON h.servicio = cs.id
WHERE cs.servicio = {0} AND h.id = {1}
