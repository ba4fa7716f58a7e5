-- Books for sale lines and the search: arg0 = extra conditions (AND ...), arg1 = date of the stock.
SELECT productos.id, productos.categoria, productos.codigo, productos.nombre,
       productos.precio, productos.precio_dolares,
       COALESCE(stock.existencia, 0) AS existencia,
       COALESCE(cp.costo_promedio, productos.costo_servicio, 0) AS costo,
       NULL::varchar AS nombre_bodega, NULL::integer AS id_bodega,
       (libros.producto IS NOT NULL) AS es_libro, productos.es_consignacion,
       productos.lleva_inventario, productos.es_compuesto,
       COALESCE(prov.codigos_proveedores, '') AS codigos_proveedores,
       COALESCE(productos.codigo, '') || ' ' || COALESCE(productos.nombre, '') || ' ' || COALESCE(productos.categoria, '') AS buscar,
       libros.autor, libros.area_tematica, libros.coleccion, libros.presentacion, libros.resena
FROM productos
     JOIN productos_libros libros ON libros.producto = productos.id
     LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega
                WHERE fecha <= {1} GROUP BY producto) stock ON stock.producto = productos.id
     LEFT JOIN (SELECT producto, string_agg(codigo, ', ') AS codigos_proveedores FROM productos_codigos_proveedores GROUP BY producto) prov ON prov.producto = productos.id
     LEFT JOIN (SELECT DISTINCT ON (producto) producto, costo_promedio FROM costo_promedio
                WHERE fecha <= {1} ORDER BY producto, fecha DESC, numero DESC, ingresos DESC) cp ON cp.producto = productos.id
WHERE TRUE {0}
ORDER BY productos.codigo
