-- Opening value, movements and closing value of the stock per product between two dates.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria,
           COALESCE((SELECT c.existencia FROM costo_promedio c WHERE c.producto = p.id AND c.fecha < {0} ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS existencia_inicial,
           COALESCE((SELECT c.valor_inventario FROM costo_promedio c WHERE c.producto = p.id AND c.fecha < {0} ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS valor_inicial,
           COALESCE((SELECT SUM(c.movimiento) FROM costo_promedio c WHERE c.producto = p.id AND c.fecha >= {0} AND c.fecha <= {1} AND c.movimiento > 0), 0) AS ingresos,
           COALESCE((SELECT -SUM(c.movimiento) FROM costo_promedio c WHERE c.producto = p.id AND c.fecha >= {0} AND c.fecha <= {1} AND c.movimiento < 0), 0) AS egresos,
           COALESCE((SELECT c.existencia FROM costo_promedio c WHERE c.producto = p.id AND c.fecha <= {1} ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS existencia_final,
           COALESCE((SELECT c.valor_inventario FROM costo_promedio c WHERE c.producto = p.id AND c.fecha <= {1} ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS valor_final
    FROM productos p
    WHERE p.lleva_inventario AND NOT p.es_compuesto AND NOT p.es_consignacion
) x
WHERE (x.existencia_inicial <> 0 OR x.ingresos <> 0 OR x.egresos <> 0) {2}
ORDER BY x.categoria, x.codigo
