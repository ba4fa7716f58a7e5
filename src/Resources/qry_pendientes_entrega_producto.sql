-- Units of a product sold and not yet delivered, on sales that are not delivered at once.
SELECT SUM(x.pendiente) FROM (
    SELECT SUM(l.cantidad) - COALESCE((SELECT SUM(le.cantidad) FROM lineas_entregas_ventas le JOIN entregas_ventas ev ON ev.id = le.entrega WHERE ev.venta = v.id AND le.producto = l.producto), 0) AS pendiente
    FROM lineas_ventas l JOIN ventas v ON v.id = l.venta
    WHERE l.producto = {0} AND NOT COALESCE(v.anulado, false) AND NOT COALESCE(v.entrega_inmediata, false)
    GROUP BY v.id, l.producto
) x WHERE x.pendiente > 0
