-- Lines of purchase {0}: precio is the unit price, subtotal the line, gastos its share of the
-- expenses associated with the purchase and total both; filtrar is the text the grid searches.
SELECT l.id, l.compra, l.orden, l.producto AS id_producto, p.codigo, p.nombre,
       l.unidades_conversion AS id_unidades, u.nombre AS unidades, l.bodega, l.cantidad,
       l.cantidad_conversion,
       CASE WHEN l.cantidad <> 0 THEN round(l.monto / l.cantidad, 4) ELSE l.monto END AS precio,
       l.monto AS subtotal, l.monto_anterior, l.porcentaje_descontado, l.observaciones,
       COALESCE(round(g.gastos * l.monto / NULLIF(t.total, 0), 2), 0) AS gastos,
       l.monto + COALESCE(round(g.gastos * l.monto / NULLIF(t.total, 0), 2), 0) AS total,
       p.precio AS precio_venta, p.precio_dolares AS precio_venta_dolares,
       COALESCE(p.codigo, '') || ' ' || COALESCE(p.nombre, '') || ' ' || COALESCE(l.observaciones, '') AS filtrar
FROM lineas_compras l
     LEFT JOIN productos p ON p.id = l.producto
     LEFT JOIN conversiones_producto u ON u.id = l.unidades_conversion
     CROSS JOIN (SELECT SUM(monto) AS total FROM lineas_compras WHERE compra = {0}) t
     CROSS JOIN (SELECT SUM(monto) AS gastos FROM compras_gastos_asociados WHERE compra = {0}) g
WHERE l.compra = {0}
ORDER BY l.orden, l.bodega, l.id
