-- A sale's deliveries (EntregasVenta); column 0 is the delivery id.
SELECT e.id, e.numero, e.fecha_entrega, e.hora_entrega, t.nombre AS tipo, coalesce(e.entregado, false) AS entregado
FROM   entregas_ventas e LEFT JOIN tipos_entregas t ON t.id = e.tipo
WHERE  e.venta = {0}
ORDER BY e.fecha_entrega, e.hora_entrega, e.id
