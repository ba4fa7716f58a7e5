SELECT bodegas.nombre AS bodega, s.fecha_emision AS fecha, 'SB ' || coalesce(s.numero, '') AS documento,
       p.codigo || ' ' || p.descripcion AS proyecto, r.nombre AS rubro, pr.codigo, pr.nombre AS producto, l.cantidad,
       calcular_costo_promedio(l.producto, s.fecha_emision) AS costo,
       round(l.cantidad * calcular_costo_promedio(l.producto, s.fecha_emision), 2) AS monto
FROM salidas_bodega s
     JOIN bodegas ON s.bodega = bodegas.id
     JOIN proyectos p ON s.proyecto = p.id
     JOIN lineas_salida_bodega l ON l.salida_bodega = s.id
     JOIN productos pr ON l.producto = pr.id
     LEFT JOIN rubros_proyectos r ON s.rubro_proyecto = r.id
WHERE s.fecha_emision BETWEEN {0} AND {1} {2}
ORDER BY bodegas.nombre, s.fecha_emision, s.numero
