SELECT l.id, l.tipo, l.nit, l.nombre, l.nombre_factura, c.direccion_factura, c.telefono_factura,
       concat_ws(' ', c.direccion, 'Zona ' || NULLIF(c.zona, ''), c.direccion2) AS direccion,
       c.telefono, c.celular, c.email, l.nombre_vendedor AS vendedor, l.segmento
FROM lista_contactos l
     JOIN contactos c ON l.id = c.id
ORDER BY l.nombre
