-- The lines of an adjustment, to print, valued at the average cost on its date.
SELECT p.codigo, p.nombre, p.categoria, l.cantidad,
       COALESCE(cp.costo_promedio, 0) AS costo, round(l.cantidad * COALESCE(cp.costo_promedio, 0), 2) AS total
FROM lineas_ajustes l JOIN ajustes a ON a.id = l.ajuste JOIN productos p ON p.id = l.producto
     LEFT JOIN LATERAL (SELECT costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= a.fecha
                        ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1) cp ON TRUE
WHERE l.ajuste = {0}
ORDER BY p.codigo
