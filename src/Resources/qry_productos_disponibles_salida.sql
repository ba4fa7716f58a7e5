-- Units of a product on a sale not yet issued by a warehouse exit tied to the sale.
SELECT SUM(l.cantidad) - COALESCE((SELECT SUM(ls.cantidad) FROM lineas_salida_bodega ls JOIN salidas_bodega s ON s.id = ls.salida_bodega
                                   WHERE s.venta = v.id AND ls.producto = l.producto), 0)
FROM lineas_ventas l JOIN ventas v ON v.id = l.venta
WHERE v.id = {0} AND l.producto = {1}
GROUP BY v.id, l.producto
