-- Prices the lines of a sale at its price list: the discount is what the list takes off the
-- product's price.
UPDATE lineas_ventas l
SET monto = pp.precio_producto, descuento = round(l.cantidad * (pp.precio_producto - pp.precio_actual), 2),
    monto_dolares = pp.precio_dolares_producto, descuento_dolares = round(l.cantidad * (pp.precio_dolares_producto - pp.precio_dolares_actual), 2)
FROM ventas v, precios_productos pp
WHERE l.venta = v.id AND v.id = {0} AND pp.id_lista = v.lista_precios AND pp.tipo = 'Producto' AND pp.id_item = l.producto::text
