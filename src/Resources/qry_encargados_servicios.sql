SELECT e.id, e.orden, nombre_cliente(c.nombres, c.apellidos, NULL) AS nombre, e.desactivado, e.contacto
FROM encargados_servicios e
     JOIN contactos c ON e.contacto = c.id
ORDER BY e.orden
