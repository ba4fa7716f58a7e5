SELECT pcp.id, contactos.nit,
       COALESCE(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), contactos.nombre_factura) AS nombre,
       productos.codigo AS propio, pcp.codigo AS proveedor, productos.nombre AS nombre_producto
FROM productos_codigos_proveedores pcp
     JOIN contactos ON pcp.proveedor = contactos.id
     JOIN productos ON pcp.producto = productos.id
{0}
ORDER BY nombre, productos.codigo
