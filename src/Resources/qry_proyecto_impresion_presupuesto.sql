SELECT l.proyecto AS id_proyecto, r.tipo AS grupo, r.nombre AS rubro, l.fecha,
       coalesce(nullif(l.descripcion, ''), p.nombre, ps.nombre, e.nombre) AS descripcion,
       l.cantidad, l.costo, round(coalesce(l.costo, 0) * coalesce(l.cantidad, 0), 2) AS subtotal
FROM lineas_presupuestos_proyecto l
     LEFT JOIN rubros_proyectos r ON l.rubro = r.id
     LEFT JOIN productos p ON l.producto_materiales = p.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON l.categoria_servicios = cs.id
     LEFT JOIN egresos e ON l.categoria_gastos = e.id
WHERE l.proyecto IN {0}
ORDER BY l.proyecto, r.orden, l.fecha, l.id
