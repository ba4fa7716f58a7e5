SELECT p.codigo, p.descripcion AS proyecto, nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente,
       sum(i.contratado) AS contratado, sum(i.facturado) AS facturado, sum(i.cobrado) AS cobrado,
       sum(i.facturado) - sum(i.cobrado) AS por_cobrar
FROM proyectos_ingresos({0}) i
     JOIN proyectos p ON i.proyecto = p.id
     LEFT JOIN contactos ct ON p.cliente = ct.id
GROUP BY p.id, p.codigo, p.descripcion, ct.nombres, ct.apellidos
HAVING sum(i.facturado) - sum(i.cobrado) <> 0
ORDER BY p.codigo
