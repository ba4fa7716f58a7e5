-- Products that carry stock, for the inventory document lines. arg0 = extra conditions (AND ...).
SELECT productos.id, productos.codigo, productos.nombre, productos.categoria, productos.es_consignacion,
       COALESCE(productos.costo_servicio, 0) AS costo
FROM productos
WHERE productos.lleva_inventario AND NOT productos.es_compuesto AND NOT productos.desactivado {0}
ORDER BY productos.codigo
