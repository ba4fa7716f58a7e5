-- How salary slip {0} is split among projects.
SELECT bp.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, bp.monto,
       CASE WHEN b.monto > 0 THEN bp.monto / b.monto ELSE 0 END AS porcentaje, bp.proyecto
FROM boletas_sueldos_proyectos bp
     JOIN boletas_sueldos b ON bp.boleta_sueldo = b.id
     JOIN proyectos p ON bp.proyecto = p.id
     LEFT JOIN contactos c ON p.cliente = c.id
WHERE bp.boleta_sueldo = {0}
ORDER BY p.codigo, bp.id
