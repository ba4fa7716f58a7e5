-- How a third-party receipt is split among projects (RepartirEnProyectos).
SELECT rp.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, rp.monto,
       CASE WHEN r.monto > 0 THEN rp.monto / r.monto ELSE 0 END AS porcentaje, rp.proyecto
FROM   recibos_proyectos rp
       JOIN recibos r ON rp.recibo = r.id
       JOIN proyectos p ON rp.proyecto = p.id
       LEFT JOIN contactos c ON p.cliente = c.id
WHERE  rp.recibo = {0}
ORDER BY p.codigo, rp.id
