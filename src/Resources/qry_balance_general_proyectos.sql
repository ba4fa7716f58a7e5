SELECT p.codigo, p.descripcion, nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente,
       coalesce(i.contratado, 0) AS contratado, coalesce(i.facturado, 0) AS facturado, coalesce(i.cobrado, 0) AS cobrado,
       coalesce(c.materiales, 0) AS materiales, coalesce(c.mano_de_obra, 0) AS mano_de_obra, coalesce(c.gastos, 0) AS gastos,
       coalesce(c.impuestos, 0) AS impuestos, coalesce(c.total, 0) AS costo,
       coalesce(i.facturado, 0) - coalesce(c.total, 0) AS resultado
FROM proyectos p
     LEFT JOIN contactos ct ON p.cliente = ct.id
     LEFT JOIN (SELECT proyecto, sum(contratado) AS contratado, sum(facturado) AS facturado, sum(cobrado) AS cobrado
                FROM proyectos_ingresos({0}) GROUP BY proyecto) i ON i.proyecto = p.id
     LEFT JOIN (SELECT proyecto, sum(monto) FILTER (WHERE grupo = 'MATERIALES') AS materiales,
                       sum(monto) FILTER (WHERE grupo = 'MANO DE OBRA') AS mano_de_obra,
                       sum(monto) FILTER (WHERE grupo = 'GASTOS') AS gastos,
                       sum(monto) FILTER (WHERE grupo = 'IMPUESTOS') AS impuestos, sum(monto) AS total
                FROM proyectos_costos({0}) GROUP BY proyecto) c ON c.proyecto = p.id
WHERE p.fecha_inicio <= {0} AND (p.fecha_fin IS NULL OR p.fecha_fin > {0})
ORDER BY p.codigo
