SELECT e.id, e.numero, e.fecha_entrega, e.hora_entrega, e.contacto,
       COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura, v.nombre) AS cliente,
       e.para, e.direccion, m.municipio || ', ' || m.departamento AS municipio, e.telefono, e.observaciones,
       concat_ws(' ', v.serie, v.numero) AS venta, r.nombre AS repartidor, e.entregado
FROM entregas_ventas e
     JOIN tipos_entregas t ON e.tipo = t.id AND t.domicilio
     LEFT JOIN contactos c ON e.contacto = c.id
     LEFT JOIN ventas v ON e.venta = v.id
     LEFT JOIN municipios m ON e.municipio = m.id
     LEFT JOIN repartidores r ON e.repartidor = r.id
WHERE e.fecha_entrega = {0}
ORDER BY cliente, e.hora_entrega
