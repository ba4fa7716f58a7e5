-- Product and quantity of an exit not yet billed on a sale.
SELECT x.producto, x.cantidad FROM (
    SELECT l.producto, SUM(l.cantidad) - COALESCE((SELECT SUM(lv.cantidad) FROM lineas_ventas lv WHERE lv.salida_bodega = {0} AND lv.producto = l.producto), 0) AS cantidad
    FROM lineas_salida_bodega l WHERE l.salida_bodega = {0}
    GROUP BY l.producto
) x
WHERE x.cantidad > 0
