SELECT c.id, COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura) AS nombre,
       c.nacimiento, EXTRACT(MONTH FROM c.nacimiento)::integer AS mes, EXTRACT(DAY FROM c.nacimiento)::integer AS dia,
       c.telefono, c.celular, c.email
FROM contactos c
WHERE EXTRACT(MONTH FROM c.nacimiento) IN {0}
ORDER BY mes, dia, nombre
