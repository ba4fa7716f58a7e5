-- The lines of a delivery (EditarLineasEntrega); column 0 is the line id.
SELECT l.id, l.cantidad, p.codigo, p.nombre, l.entrega, l.producto AS id_producto
FROM   lineas_entregas_ventas l JOIN productos p ON p.id = l.producto
WHERE  l.entrega = {0}
ORDER BY l.id
