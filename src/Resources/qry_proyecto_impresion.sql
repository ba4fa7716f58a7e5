SELECT p.id AS id_proyecto, p.codigo, p.descripcion, nombre_cliente(ct.nombres, ct.apellidos, NULL) AS cliente, ct.nit,
       ct.direccion, ct.telefono, p.nombre_contacto, p.datos_contacto, p.datos_aseguradora, p.recorrido, p.notas,
       p.fecha_inicio, p.fecha_estimada_fin, p.fecha_vence, p.fecha_fin, p.fecha_fin_trabajo,
       s.codigo || ' ' || s.descripcion AS siguiente_proyecto, p.precio_presupuesto
FROM proyectos p
     LEFT JOIN contactos ct ON p.cliente = ct.id
     LEFT JOIN proyectos s ON p.siguiente = s.id
WHERE p.id IN {0}
ORDER BY p.codigo
