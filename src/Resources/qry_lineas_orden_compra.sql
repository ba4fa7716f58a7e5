-- Lines of purchase order {0}: precio and subtotal in the order's currency; precio_quetzales is
-- the line in quetzales (for the purchase it is billed in).
SELECT l.id, l.cantidad, COALESCE(p.codigo, '') AS producto, p.codigo, COALESCE(p.nombre, l.descripcion) AS nombre,
       l.descripcion, l.producto AS id_producto,
       CASE WHEN l.cantidad <> 0 THEN round(CASE WHEN o.es_dolarizada THEN l.monto_dolares ELSE l.monto END / l.cantidad, 4) END AS precio,
       CASE WHEN o.es_dolarizada THEN l.monto_dolares ELSE l.monto END AS subtotal,
       l.monto, l.monto_dolares, l.saldo,
       CASE WHEN o.es_dolarizada THEN round(l.monto_dolares * COALESCE(o.tasa, 1), 2) ELSE l.monto END AS precio_quetzales
FROM lineas_ordenes_compra l
     JOIN ordenes_compra o ON o.id = l.orden_compra
     LEFT JOIN productos p ON p.id = l.producto
WHERE l.orden_compra = {0}
ORDER BY l.id
