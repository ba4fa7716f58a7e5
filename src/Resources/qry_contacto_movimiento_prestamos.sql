SELECT fecha, documento, numero, descripcion, cargo, abono
FROM (
    SELECT p.fecha_emision AS fecha, 'Préstamo'::text AS documento, p.numero::text AS numero,
           p.descripcion::text AS descripcion, p.monto AS cargo, 0::numeric AS abono
    FROM prestamos_terceros p
    WHERE p.contacto = {2} AND p.fecha_emision BETWEEN {0} AND {1}
    UNION ALL
    SELECT COALESCE(r.fecha_emision, b.fecha_emision, l.fecha),
           CASE WHEN r.id IS NOT NULL THEN 'Recibo de Préstamo' ELSE 'Boleta de Pago de Sueldo' END,
           COALESCE(r.numero, b.numero)::text, 'Pago del préstamo ' || COALESCE(p.numero, ''), 0, l.monto
    FROM lineas_prestamos_terceros l
         JOIN prestamos_terceros p ON l.prestamo_terceros = p.id
         LEFT JOIN boletas_sueldos b ON l.boleta_sueldo = b.id
         LEFT JOIN prestamos_terceros_recibos r ON l.recibo = r.id
    WHERE p.contacto = {2} AND (r.id IS NOT NULL OR b.id IS NOT NULL)
      AND COALESCE(r.fecha_emision, b.fecha_emision, l.fecha) BETWEEN {0} AND {1}
) m
ORDER BY fecha, documento, numero
