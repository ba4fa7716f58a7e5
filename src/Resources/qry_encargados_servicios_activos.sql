SELECT e.id, e.orden, nombre_cliente(c.nombres, c.apellidos, NULL) AS nombre, e.contacto
FROM encargados_servicios e
     JOIN contactos c ON e.contacto = c.id
WHERE NOT e.desactivado
ORDER BY e.orden
