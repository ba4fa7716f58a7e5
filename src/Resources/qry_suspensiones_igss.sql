-- IGSS suspensiones (boletas_ausencias 'Suspensión IGSS') overlapping {0} to {1}, with the employee's
-- affiliation number and names.
SELECT c.codigo_igss AS afiliacion,
       coalesce(c.igss_primer_nombre, split_part(c.nombres, ' ', 1)) AS primer_nombre,
       coalesce(c.igss_segundo_nombre, nullif(split_part(c.nombres, ' ', 2), '')) AS segundo_nombre,
       coalesce(c.igss_primer_apellido, split_part(c.apellidos, ' ', 1)) AS primer_apellido,
       coalesce(c.igss_segundo_apellido, nullif(split_part(c.apellidos, ' ', 2), '')) AS segundo_apellido,
       c.igss_apellido_casada AS apellido_casada,
       a.desde, a.hasta, a.cantidad, a.descripcion
FROM boletas_ausencias a
     JOIN contactos c ON c.id = a.empleado
WHERE a.tipo = 'Suspensión IGSS' AND a.desde <= {1} AND (a.hasta IS NULL OR a.hasta >= {0})
ORDER BY a.desde, primer_apellido
