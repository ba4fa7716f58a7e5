-- A quotation's budget lines: the heading (rubro), the item by the heading's kind (a product for
-- MATERIALES, a service category for MANO DE OBRA, an expense category for GASTOS and
-- IMPUESTOS, or the line's own description), quantity, unit cost and subtotal; id_producto,
-- fob (unit cost) and es_dolarizada for purchase orders made from it.

SELECT l.id, l.fecha, r.nombre AS rubro, l.cantidad,
       coalesce(nullif(l.descripcion, ''), p.nombre, ps.nombre, e.nombre, '') AS nombre,
       l.costo, round(coalesce(l.cantidad, 0) * coalesce(l.costo, 0), 2) AS subtotal_costo,
       l.rubro AS id_rubro, coalesce(l.producto_materiales, 0) AS id_producto, l.costo AS fob,
       coalesce(c.es_dolarizada, false) AS es_dolarizada, l.cotizacion
FROM   lineas_cotizaciones_presupuesto l JOIN cotizaciones c ON c.id = l.cotizacion
       LEFT JOIN rubros_proyectos r ON r.id = l.rubro
       LEFT JOIN productos p ON p.id = l.producto_materiales
       LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON cs.id = l.categoria_servicios
       LEFT JOIN egresos e ON e.id = l.categoria_gastos
WHERE  l.cotizacion = {0}
ORDER BY r.orden, l.id
