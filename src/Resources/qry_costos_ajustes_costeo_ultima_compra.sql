-- Cost of the adjustments between two dates at the last purchase cost.
SELECT a.numero, a.fecha, m.nombre AS motivo, b.nombre AS bodega, p.codigo, p.nombre, p.categoria,
       l.cantidad * m.saldo AS cantidad, COALESCE((SELECT round(lc.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(lc.cantidad, 0), 4) FROM lineas_compras lc JOIN compras co ON co.id = lc.compra WHERE lc.producto = l.producto AND co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision <= a.fecha ORDER BY co.fecha_emision DESC, lc.id DESC LIMIT 1), 0) AS costo,
       round(l.cantidad * m.saldo * COALESCE((SELECT round(lc.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(lc.cantidad, 0), 4) FROM lineas_compras lc JOIN compras co ON co.id = lc.compra WHERE lc.producto = l.producto AND co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision <= a.fecha ORDER BY co.fecha_emision DESC, lc.id DESC LIMIT 1), 0), 2) AS total
FROM lineas_ajustes l JOIN ajustes a ON a.id = l.ajuste JOIN motivos_ajustes m ON m.id = a.motivo
     JOIN bodegas b ON b.id = a.bodega JOIN productos p ON p.id = l.producto
WHERE a.fecha >= {0} AND a.fecha <= {1} {2}
ORDER BY m.nombre, a.fecha, a.numero
