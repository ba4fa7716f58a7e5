SELECT nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente, p.codigo, p.descripcion, p.fecha_inicio, p.fecha_fin,
       coalesce(i.contratado, 0) AS contratado, coalesce(i.facturado, 0) AS facturado, coalesce(c.total, 0) AS costo,
       coalesce(i.facturado, 0) - coalesce(c.total, 0) AS resultado
FROM proyectos p
     LEFT JOIN contactos ct ON p.cliente = ct.id
     LEFT JOIN (SELECT proyecto, sum(contratado) AS contratado, sum(facturado) AS facturado FROM proyectos_ingresos({1}) GROUP BY proyecto) i
       ON i.proyecto = p.id
     LEFT JOIN (SELECT proyecto, sum(monto) AS total FROM proyectos_costos({1}) GROUP BY proyecto) c ON c.proyecto = p.id
WHERE p.fecha_fin BETWEEN {0} AND {1}
ORDER BY cliente, p.codigo
