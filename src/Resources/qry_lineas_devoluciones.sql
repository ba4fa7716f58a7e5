-- The goods returned on a sale (EditarDevolucionesVenta): monto is the unit price credited.
SELECT d.id, d.cantidad, p.codigo, p.nombre, d.monto, round(coalesce(d.cantidad, 0) * coalesce(d.monto, 0), 2) AS subtotal,
       d.producto AS id_producto
FROM   devoluciones_ventas d LEFT JOIN productos p ON p.id = d.producto
WHERE  d.venta = {0}
ORDER BY d.id
