SELECT p.id, p.codigo, p.nombre, p.categoria
FROM productos p
WHERE NOT coalesce(p.lleva_inventario, false) AND NOT coalesce(p.desactivado, false)
  AND NOT EXISTS (SELECT 1 FROM categorias_servicios cs WHERE cs.servicio = p.id)
ORDER BY p.nombre
