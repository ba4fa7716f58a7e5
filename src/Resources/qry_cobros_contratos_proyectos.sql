SELECT p.codigo, p.descripcion AS proyecto, nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente,
       i.fecha, i.tipo, i.documento, i.descripcion, i.cobrado AS monto
FROM proyectos_ingresos({1}) i
     JOIN proyectos p ON i.proyecto = p.id
     LEFT JOIN contactos ct ON p.cliente = ct.id
WHERE i.cobrado <> 0 AND i.fecha BETWEEN {0} AND {1}
ORDER BY p.codigo, i.fecha
