-- Payroll of the slips dated from {0} to {1}, one row per slip with its amounts by concept; {2}
-- narrows it (e.g. "WHERE nomina IN ('A')") or is empty.
SELECT * FROM (
    SELECT b.id, b.numero, b.fecha_emision AS fecha, b.pago_desde, b.pago_hasta, b.nomina, b.concepto,
           nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado, ct.nombre_puesto AS puesto,
           b.dias_trabajados, b.dias_vacaciones, b.horas_ordinarias, b.horas_extra, b.horas_dobles,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Sueldo'), 0) AS sueldo,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Bonificación'), 0) AS bonificacion,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Comisiones'), 0) AS comisiones,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Horas Extra'), 0) AS horas_extra_monto,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Horas Dobles'), 0) AS horas_dobles_monto,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Aguinaldo'), 0) AS aguinaldo,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Bono 14'), 0) AS bono14,
           coalesce(sum(l.percepciones) FILTER (WHERE l.grupo = 'Otros ingresos'), 0) AS otros_ingresos,
           coalesce(sum(l.percepciones), 0) AS total_percepciones,
           coalesce(sum(l.deducciones), 0) AS total_deducciones,
           coalesce(sum(l.retenciones) FILTER (WHERE l.grupo = 'IGSS'), 0) AS igss,
           coalesce(sum(l.retenciones) FILTER (WHERE l.grupo = 'ISR'), 0) AS isr,
           coalesce(sum(l.retenciones), 0) AS total_retenciones,
           coalesce(sum(l.gastos) FILTER (WHERE l.grupo = 'IGSS Patronal'), 0) AS igss_patronal,
           coalesce(sum(l.gastos) FILTER (WHERE l.grupo = 'IRTRA'), 0) AS irtra,
           coalesce(sum(l.gastos) FILTER (WHERE l.grupo = 'INTECAP'), 0) AS intecap,
           coalesce(sum(l.gastos), 0) AS total_gastos,
           b.monto_pago AS liquido
    FROM boletas_sueldos b
         LEFT JOIN contactos c ON c.id = b.empleado
         LEFT JOIN contratos_trabajo ct ON ct.id = b.contrato
         LEFT JOIN lineas_boletas_sueldos l ON l.boleta_sueldo = b.id
    WHERE NOT coalesce(b.anulado, false) AND b.fecha_emision BETWEEN {0} AND {1}
    GROUP BY b.id, c.nombres, c.apellidos, ct.nombre_puesto) AS nomina
{2}
ORDER BY nomina, empleado, fecha
