-- Products for sale lines: one row per product with its total stock.
-- arg0 = extra conditions (AND ...); arg1, when given, is the date of the stock (default today).
SELECT productos.id, productos.categoria, productos.codigo, productos.nombre,
       productos.precio, productos.precio_dolares,
       COALESCE(stock.existencia, 0) AS existencia,
       COALESCE(productos.costo_servicio, 0) AS costo,
       NULL::varchar AS nombre_bodega, NULL::integer AS id_bodega,
       EXISTS (SELECT 1 FROM productos_libros l WHERE l.producto = productos.id) AS es_libro,
       productos.es_consignacion, productos.lleva_inventario, productos.es_compuesto, productos.desactivado,
       COALESCE(prov.codigos_proveedores, '') AS codigos_proveedores,
       COALESCE(productos.codigo, '') || ' ' || COALESCE(productos.nombre, '') AS buscar
FROM productos
     LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega GROUP BY producto) stock ON stock.producto = productos.id
     LEFT JOIN (SELECT producto, string_agg(codigo, ', ') AS codigos_proveedores FROM productos_codigos_proveedores GROUP BY producto) prov ON prov.producto = productos.id
WHERE TRUE {0}
ORDER BY productos.codigo
