-- Products that carry stock, for the inventory document lines. arg0 = extra conditions (AND ...).
SELECT productos.id, productos.codigo, productos.nombre, productos.categoria, productos.es_consignacion,
       COALESCE(cp.costo_promedio, productos.costo_servicio, 0) AS costo
FROM productos
     LEFT JOIN (SELECT DISTINCT ON (producto) producto, costo_promedio FROM costo_promedio
                WHERE fecha <= current_date ORDER BY producto, fecha DESC, numero DESC, ingresos DESC) cp ON cp.producto = productos.id
WHERE productos.lleva_inventario AND NOT productos.es_compuesto AND NOT productos.desactivado {0}
ORDER BY productos.codigo
