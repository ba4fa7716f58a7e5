-- How journal entry {0} is split among projects.
SELECT pp.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, pp.monto,
       CASE WHEN po.monto > 0 THEN pp.monto / po.monto ELSE 0 END AS porcentaje, pp.proyecto
FROM polizas_proyectos pp
     JOIN polizas po ON pp.poliza = po.id
     JOIN proyectos p ON pp.proyecto = p.id
     LEFT JOIN contactos c ON p.cliente = c.id
WHERE pp.poliza = {0}
ORDER BY p.codigo, pp.id
