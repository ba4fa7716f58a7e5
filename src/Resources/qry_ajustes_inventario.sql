-- Adjustments between two dates.
SELECT a.numero, a.fecha, m.nombre AS motivo, b.nombre AS bodega, p.codigo, p.nombre, p.categoria,
       l.cantidad * m.saldo AS cantidad, COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= a.fecha ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS costo,
       round(l.cantidad * m.saldo * COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= a.fecha ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0), 2) AS total
FROM lineas_ajustes l JOIN ajustes a ON a.id = l.ajuste JOIN motivos_ajustes m ON m.id = a.motivo
     JOIN bodegas b ON b.id = a.bodega JOIN productos p ON p.id = l.producto
WHERE a.fecha >= {0} AND a.fecha <= {1}
ORDER BY a.fecha, a.numero, p.codigo
