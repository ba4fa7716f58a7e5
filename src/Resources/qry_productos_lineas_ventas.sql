-- The products sold on a sale (column 0 the product id), once each, with the quantity sold.
SELECT l.producto, sum(l.cantidad) AS cantidad
FROM   lineas_ventas l
WHERE  l.venta = {0} AND l.producto IS NOT NULL
GROUP BY l.producto
ORDER BY min(l.id)
