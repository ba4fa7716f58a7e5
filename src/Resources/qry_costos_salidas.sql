-- Cost of the warehouse exits between two dates at the average cost.
SELECT s.numero, s.fecha_emision AS fecha, b.nombre AS bodega,
       COALESCE(trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, '')), pr.codigo::text, v.numero::text) AS destino, p.codigo, p.nombre, p.categoria, l.cantidad,
       COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= s.fecha_emision ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS costo, round(l.cantidad * COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= s.fecha_emision ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0), 2) AS total
FROM lineas_salida_bodega l JOIN salidas_bodega s ON s.id = l.salida_bodega JOIN productos p ON p.id = l.producto
     JOIN bodegas b ON b.id = s.bodega
     LEFT JOIN contactos c ON c.id = s.contacto LEFT JOIN proyectos pr ON pr.id = s.proyecto LEFT JOIN ventas v ON v.id = s.venta
WHERE s.fecha_emision >= {0} AND s.fecha_emision <= {1}
ORDER BY s.fecha_emision, s.numero, p.codigo
