-- How document {0} (compras) is split among projects.
SELECT x.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, x.monto,
       CASE WHEN d.monto > 0 THEN x.monto / d.monto ELSE 0 END AS porcentaje, x.proyecto
FROM lineas_gastos x
     JOIN compras d ON x.compra = d.id
     JOIN proyectos p ON x.proyecto = p.id
     LEFT JOIN contactos c ON p.cliente = c.id
WHERE x.compra = {0}
ORDER BY p.codigo, x.id
