-- The supplies of a delivery line of a composite product (the line id, then the product id):
-- each supply of the product times the quantity delivered.
INSERT INTO insumos_lineas_entregas_ventas (linea, insumo, cantidad)
SELECT l.id, i.insumo, i.cantidad * l.cantidad
FROM   lineas_entregas_ventas l JOIN insumos_producto i ON i.producto = {1}
WHERE  l.id = {0}
