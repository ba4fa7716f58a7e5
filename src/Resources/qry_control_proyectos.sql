SELECT p.codigo, p.descripcion, nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente, p.fecha_inicio, p.fecha_vence, p.fecha_fin,
       coalesce((SELECT sum(l.costo * l.cantidad) FROM lineas_presupuestos_proyecto l WHERE l.proyecto = p.id), 0) AS presupuestado,
       coalesce((SELECT sum(i.contratado) FROM proyectos_ingresos({1}) i WHERE i.proyecto = p.id), 0) AS contratado,
       coalesce((SELECT sum(i.facturado) FROM proyectos_ingresos({1}) i WHERE i.proyecto = p.id), 0) AS facturado,
       coalesce((SELECT sum(i.cobrado) FROM proyectos_ingresos({1}) i WHERE i.proyecto = p.id), 0) AS cobrado,
       coalesce((SELECT sum(c.monto) FROM proyectos_costos({1}) c WHERE c.proyecto = p.id), 0) AS ejecutado
FROM proyectos p
     LEFT JOIN contactos ct ON p.cliente = ct.id
WHERE p.fecha_inicio <= {1} AND (p.fecha_fin IS NULL OR p.fecha_fin >= {0})
ORDER BY p.codigo
