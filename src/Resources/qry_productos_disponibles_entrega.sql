-- Units of a product on a sale not yet scheduled for delivery.
SELECT SUM(l.cantidad) - COALESCE((SELECT SUM(le.cantidad) FROM lineas_entregas_ventas le JOIN entregas_ventas ev ON ev.id = le.entrega WHERE ev.venta = v.id AND le.producto = l.producto), 0)
FROM lineas_ventas l JOIN ventas v ON v.id = l.venta
WHERE v.id = {0} AND l.producto = {1}
GROUP BY v.id, l.producto
