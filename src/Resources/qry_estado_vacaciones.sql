-- Vacations of each employee with a contract between {0} and {1}: the days earned (15 a year
-- worked, from the first contract to {1}), the days taken in vacation slips by {1}, and the days
-- still due.
SELECT c.id, nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado, k.alta,
       round(15.0 * ({1}::date - k.alta + 1) / 365, 2) AS dias_ganados,
       coalesce(v.tomados, 0) AS dias_tomados,
       round(15.0 * ({1}::date - k.alta + 1) / 365, 2) - coalesce(v.tomados, 0) AS dias_pendientes
FROM (SELECT ct.contacto, min(ct.inicio) AS alta FROM contratos_trabajo ct
      WHERE ct.inicio <= {1} AND (ct.fin IS NULL OR ct.fin >= {0})
      GROUP BY ct.contacto) k
     JOIN contactos c ON c.id = k.contacto
     LEFT JOIN (SELECT a.empleado, sum(a.cantidad) AS tomados FROM boletas_ausencias a
                WHERE a.tipo = 'Vacaciones' AND a.desde <= {1}
                GROUP BY a.empleado) v ON v.empleado = c.id
ORDER BY empleado
