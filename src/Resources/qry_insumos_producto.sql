-- The supplies of a composite product (arg0).
SELECT insumos_producto.id, insumos_producto.cantidad, productos.codigo, productos.nombre,
       NULL::numeric AS ajuste, insumos_producto.producto AS id_producto, insumos_producto.insumo
FROM insumos_producto JOIN productos ON productos.id = insumos_producto.insumo
WHERE insumos_producto.producto = {0}
ORDER BY productos.codigo
