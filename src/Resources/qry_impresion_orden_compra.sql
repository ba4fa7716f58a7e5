-- What purchase order {0} prints: the order, its supplier and one row per line.
SELECT o.id, o.serie, o.numero, o.fecha_emision, o.referencia, o.concepto, o.direccion_entrega,
       o.terminos_despacho, o.nombre_contacto_proveedor, o.telefono_proveedor, o.es_dolarizada, o.tasa,
       nombre_cliente(c.nombres, c.apellidos, c.empresa) AS proveedor, c.nit,
       l.cantidad, COALESCE(p.codigo, '') AS codigo, COALESCE(p.nombre, l.descripcion) AS descripcion,
       CASE WHEN o.es_dolarizada THEN l.monto_dolares ELSE l.monto END AS subtotal,
       CASE WHEN o.es_dolarizada THEN o.monto_dolares ELSE o.monto END AS total,
       CASE WHEN o.es_dolarizada THEN o.otros_gastos_dolares ELSE o.otros_gastos END AS otros_gastos
FROM ordenes_compra o
     LEFT JOIN contactos c ON c.id = o.proveedor
     LEFT JOIN lineas_ordenes_compra l ON l.orden_compra = o.id
     LEFT JOIN productos p ON p.id = l.producto
WHERE o.id = {0}
ORDER BY l.id
