-- The IGSS monthly payroll from {0} to {1}: each employee with slips in the month, the pay subject
-- to contributions (earnings other than the bonus, aguinaldo and bono 14), the contributions, and
-- the start or end of work when it falls in the month.
SELECT c.codigo_igss AS afiliacion,
       coalesce(c.igss_primer_nombre, split_part(c.nombres, ' ', 1)) AS primer_nombre,
       coalesce(c.igss_segundo_nombre, nullif(split_part(c.nombres, ' ', 2), '')) AS segundo_nombre,
       coalesce(c.igss_primer_apellido, split_part(c.apellidos, ' ', 1)) AS primer_apellido,
       coalesce(c.igss_segundo_apellido, nullif(split_part(c.apellidos, ' ', 2), '')) AS segundo_apellido,
       c.igss_apellido_casada AS apellido_casada,
       s.sueldo,
       (SELECT min(ct.inicio) FROM contratos_trabajo ct WHERE ct.contacto = c.id HAVING min(ct.inicio) BETWEEN {0} AND {1}) AS alta,
       (SELECT max(ct.fin) FROM contratos_trabajo ct WHERE ct.contacto = c.id AND ct.fin BETWEEN {0} AND {1}) AS baja,
       c.codigo_ocupacion,
       CASE WHEN c.igss_trabajador_temporal THEN 'T' ELSE 'P' END AS temporal,
       'M' AS tipo_salario,
       CASE WHEN c.igss_tiempo_contrato_parcial THEN 'P' ELSE 'C' END AS tiempo_contrato,
       s.deducciones, s.igss, s.patronal, s.irtra, s.intecap,
       s.igss + s.patronal + s.irtra + s.intecap AS total
FROM (SELECT m.empleado,
             sum(m.monto) FILTER (WHERE m.subtotal = 'percepciones' AND m.grupo NOT IN ('Bonificación', 'Aguinaldo', 'Bono 14')) AS sueldo,
             coalesce(sum(m.monto) FILTER (WHERE m.subtotal = 'deducciones'), 0) AS deducciones,
             coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'IGSS'), 0) AS igss,
             coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'IGSS Patronal'), 0) AS patronal,
             coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'IRTRA'), 0) AS irtra,
             coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'INTECAP'), 0) AS intecap
      FROM conta.montos_boletas({0}, {1}) m
      GROUP BY m.empleado) s
     JOIN contactos c ON c.id = s.empleado
ORDER BY primer_apellido, primer_nombre
