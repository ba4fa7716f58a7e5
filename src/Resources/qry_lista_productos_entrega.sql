-- The products of a sale, for its deliveries and exits.
SELECT p.id, p.codigo, p.nombre, SUM(l.cantidad) AS cantidad
FROM lineas_ventas l JOIN productos p ON p.id = l.producto
WHERE l.venta = {0}
GROUP BY p.id, p.codigo, p.nombre
ORDER BY p.codigo
