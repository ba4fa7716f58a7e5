-- Informe del Empleador of year {0}: one row per employee with a contract in that year, the 44
-- columns in the order of the sheet (ordinals 23 and 27 are not read). Catalogue values are
-- codes: sexo 1 man 2 woman; estado civil 1 single 2 married 3 united 4 widowed 5 divorced;
-- document 1 DPI 2 passport; contract temporality 1 indefinite 2 fixed term, type 1 written.
SELECT c.id,
       coalesce(c.igss_primer_nombre, split_part(c.nombres, ' ', 1)),
       coalesce(c.igss_segundo_nombre, nullif(split_part(c.nombres, ' ', 2), '')),
       nullif(split_part(c.nombres, ' ', 3), ''),
       coalesce(c.igss_primer_apellido, split_part(c.apellidos, ' ', 1)),
       coalesce(c.igss_segundo_apellido, nullif(split_part(c.apellidos, ' ', 2), '')),
       c.igss_apellido_casada,
       coalesce(c.nacionalidad, 'Guatemalteca'),
       0,
       CASE upper(left(coalesce(c.estado_civil, ''), 1)) WHEN 'C' THEN 2 WHEN 'U' THEN 3 WHEN 'V' THEN 4 WHEN 'D' THEN 5 ELSE 1 END,
       CASE WHEN coalesce(c.dpi, '') <> '' THEN 1 ELSE 2 END,
       c.dpi,
       'Guatemala',
       NULL::varchar,
       c.municipio_dpi,
       replace(c.nit, '-', ''),
       c.codigo_igss,
       CASE WHEN upper(c.sexo) = 'F' THEN 2 ELSE 1 END,
       to_char(c.nacimiento, 'DD/MM/YYYY'),
       coalesce(nullif(regexp_replace(coalesce(c.nivel_academico, ''), '\D', '', 'g'), '')::integer, 0),
       c.titulo_obtenido,
       coalesce(nullif(regexp_replace(coalesce(c.pueblo_pertenencia, ''), '\D', '', 'g'), '')::integer, 0),
       NULL::integer,
       NULL::integer,
       CASE WHEN k.fin IS NULL THEN 1 ELSE 2 END,
       1,
       k.alta,
       NULL::date,
       CASE WHEN k.fin <= make_date({0}, 12, 31) THEN k.fin END,
       coalesce(nullif(regexp_replace(coalesce(c.codigo_ocupacion, ''), '\D', '', 'g'), '')::integer, 0),
       coalesce(k.jornada, 1),
       conta.dias_en(make_date({0}, 1, 1), make_date({0}, 12, 31), k.alta, k.fin),
       coalesce(k.sueldo_base, 0),
       coalesce(m.sueldo, 0),
       coalesce(m.bonificacion, 0),
       coalesce(m.horas_extra, 0),
       round(coalesce(k.sueldo_base, 0) / 30 / coalesce(j.max_dia, 8) * 1.5, 2),
       coalesce(m.aguinaldo, 0),
       coalesce(m.bono14, 0),
       coalesce(m.comisiones, 0),
       0::numeric,
       coalesce(m.otros, 0),
       0::numeric,
       0::numeric
FROM (SELECT DISTINCT ON (ct.contacto) ct.contacto, ct.sueldo_base, ct.jornada, ct.fin,
             (SELECT min(x.inicio) FROM contratos_trabajo x WHERE x.contacto = ct.contacto) AS alta
      FROM contratos_trabajo ct
      WHERE ct.inicio <= make_date({0}, 12, 31) AND (ct.fin IS NULL OR ct.fin >= make_date({0}, 1, 1))
      ORDER BY ct.contacto, ct.inicio DESC, ct.id DESC) k
     JOIN contactos c ON c.id = k.contacto
     LEFT JOIN jornadas_trabajo j ON j.id = k.jornada
     LEFT JOIN (SELECT b.empleado,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Sueldo') AS sueldo,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Bonificación') AS bonificacion,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Aguinaldo') AS aguinaldo,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Bono 14') AS bono14,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Comisiones') AS comisiones,
                       sum(l.percepciones) FILTER (WHERE l.grupo = 'Otros ingresos') AS otros,
                       (SELECT sum(coalesce(x.horas_extra, 0) + coalesce(x.horas_dobles, 0)) FROM boletas_sueldos x
                        WHERE x.empleado = b.empleado AND NOT coalesce(x.anulado, false)
                          AND extract(year FROM x.fecha_emision) = {0}) AS horas_extra
                FROM boletas_sueldos b JOIN lineas_boletas_sueldos l ON l.boleta_sueldo = b.id
                WHERE NOT coalesce(b.anulado, false) AND extract(year FROM b.fecha_emision) = {0}
                GROUP BY b.empleado) m ON m.empleado = c.id
ORDER BY c.id
