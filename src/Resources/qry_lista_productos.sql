-- Catalog list: arg0 = date of the stock, arg1 = WHERE over productos.
SELECT productos.id, productos.codigo, productos.nombre,
       COALESCE(stock.existencia, 0) AS existencia,
       productos.minimo,
       productos.minimo - COALESCE(stock.existencia, 0) AS diferencia,
       productos.precio, productos.precio_dolares,
       COALESCE(cp.costo_promedio, 0) AS costo_promedio,
       round(COALESCE(stock.existencia, 0) * COALESCE(cp.costo_promedio, 0), 2) AS valor_total,
       productos.categoria, productos.es_compuesto, productos.es_insumo,
       EXISTS (SELECT 1 FROM productos_libros l WHERE l.producto = productos.id) AS es_libro,
       productos.lleva_inventario, productos.es_consignacion, productos.desactivado,
       FALSE AS imagen
FROM productos
     LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega
                WHERE fecha <= {0} GROUP BY producto) stock ON stock.producto = productos.id
     LEFT JOIN (SELECT DISTINCT ON (producto) producto, costo_promedio FROM costo_promedio
                WHERE fecha <= {0} ORDER BY producto, fecha DESC, numero DESC, ingresos DESC) cp ON cp.producto = productos.id
{1}
ORDER BY productos.codigo
