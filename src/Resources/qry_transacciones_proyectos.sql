SELECT tp.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, tp.monto,
       CASE WHEN t.monto > 0 THEN tp.monto / t.monto ELSE 0 END AS porcentaje, tp.proyecto
FROM transacciones_proyectos tp
     JOIN transacciones t ON tp.transaccion = t.id
     JOIN proyectos p ON tp.proyecto = p.id
     LEFT JOIN contactos c ON p.cliente = c.id
WHERE tp.transaccion = {0}
ORDER BY p.codigo, tp.id
