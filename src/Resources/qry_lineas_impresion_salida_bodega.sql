-- A warehouse exit to print, valued at the average cost.
SELECT p.codigo, p.nombre, p.categoria, l.cantidad, COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= s.fecha_emision ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS costo,
       round(l.cantidad * COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= s.fecha_emision ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0), 2) AS total
FROM lineas_salida_bodega l JOIN salidas_bodega s ON s.id = l.salida_bodega JOIN productos p ON p.id = l.producto
WHERE l.salida_bodega = {0}
ORDER BY p.codigo
