-- Products for purchase lines and the search in purchases, with the supplier's codes.
-- arg0 = condition on the supplier codes (prp), e.g. AND prp.proveedor = 5.
SELECT productos.id, productos.categoria, productos.codigo, productos.nombre,
       productos.precio, productos.precio_dolares,
       COALESCE(stock.existencia, 0) AS existencia,
       COALESCE(productos.costo_servicio, 0) AS costo,
       NULL::varchar AS nombre_bodega, NULL::integer AS id_bodega,
       EXISTS (SELECT 1 FROM productos_libros l WHERE l.producto = productos.id) AS es_libro,
       productos.es_consignacion, productos.lleva_inventario, productos.es_compuesto,
       COALESCE(prov.codigos_proveedores, '') AS codigos_proveedores,
       COALESCE(productos.codigo, '') || ' ' || COALESCE(productos.nombre, '') AS buscar
FROM productos
     LEFT JOIN (SELECT producto, SUM(cantidad) AS existencia FROM existencias_bodega GROUP BY producto) stock ON stock.producto = productos.id
     LEFT JOIN (SELECT prp.producto, string_agg(prp.codigo, ', ') AS codigos_proveedores
                FROM productos_codigos_proveedores prp WHERE TRUE {0} GROUP BY prp.producto) prov ON prov.producto = productos.id
WHERE NOT productos.desactivado AND NOT productos.es_compuesto
ORDER BY productos.codigo
