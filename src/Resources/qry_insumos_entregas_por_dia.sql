-- Supplies needed by the deliveries between two dates, by day and supply (the dates, then an
-- optional category condition).
SELECT e.fecha_entrega, p.codigo, p.nombre, p.categoria, sum(i.cantidad) AS cantidad
FROM   insumos_lineas_entregas_ventas i JOIN lineas_entregas_ventas l ON l.id = i.linea
       JOIN entregas_ventas e ON e.id = l.entrega JOIN ventas v ON v.id = e.venta
       JOIN productos p ON p.id = i.insumo
WHERE  e.fecha_entrega BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false) {2}
GROUP BY e.fecha_entrega, p.codigo, p.nombre, p.categoria
ORDER BY e.fecha_entrega, p.categoria, p.nombre
