-- Products by profit between two dates.
SELECT codigo, nombre, categoria, SUM(cantidad) AS cantidad, SUM(total) AS total, SUM(costo) AS costo, SUM(total) - SUM(costo) AS utilidad, CASE WHEN SUM(total) <> 0 THEN round((SUM(total) - SUM(costo)) / SUM(total), 4) END AS margen FROM (
    SELECT v.id AS venta, v.numero, v.fecha_emision AS fecha, v.bodega, v.vendedor, v.cliente,
           p.id AS producto, p.codigo, p.nombre, p.categoria, cg.grupo,
           l.cantidad, round(l.cantidad * l.monto - l.descuento, 2) AS total,
           round(l.cantidad * COALESCE((SELECT round(lc.monto / (1 + COALESCE(co.iva, 0)) / NULLIF(lc.cantidad, 0), 4) FROM lineas_compras lc JOIN compras co ON co.id = lc.compra WHERE lc.producto = l.producto AND co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision <= v.fecha_emision ORDER BY co.fecha_emision DESC, lc.id DESC LIMIT 1), 0), 2) AS costo
    FROM lineas_ventas l JOIN ventas v ON v.id = l.venta JOIN productos p ON p.id = l.producto
         JOIN categorias cg ON cg.id = p.categoria
    WHERE NOT COALESCE(v.anulado, false) AND v.fecha_emision >= {0} AND v.fecha_emision <= {1}
) productos_por_venta
WHERE TRUE {2}
GROUP BY codigo, nombre, categoria
ORDER BY utilidad DESC
