-- How a sales credit note is split among projects (RepartirEnProyectos).
SELECT np.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, np.monto,
       CASE WHEN n.monto > 0 THEN np.monto / n.monto ELSE 0 END AS porcentaje, np.proyecto
FROM   notas_ventas_proyectos np
       JOIN notas_ventas n ON np.nota_venta = n.id
       JOIN proyectos p ON np.proyecto = p.id
       LEFT JOIN contactos c ON p.cliente = c.id
WHERE  np.nota_venta = {0}
ORDER BY p.codigo, np.id
