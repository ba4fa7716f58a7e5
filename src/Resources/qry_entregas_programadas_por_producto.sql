-- Quantities to deliver between two dates by product (the dates, then an optional category
-- condition).
SELECT p.codigo, p.nombre, p.categoria, sum(l.cantidad) AS cantidad
FROM   lineas_entregas_ventas l JOIN entregas_ventas e ON e.id = l.entrega JOIN ventas v ON v.id = e.venta
       JOIN productos p ON p.id = l.producto
WHERE  e.fecha_entrega BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false) AND NOT coalesce(e.entregado, false) {2}
GROUP BY p.codigo, p.nombre, p.categoria
ORDER BY p.categoria, p.nombre
