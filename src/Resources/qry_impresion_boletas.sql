-- Salary slips {0} (e.g. "(1, 2)") with their employee and lines, for printing.
SELECT b.id, b.numero, b.fecha_emision AS fecha, b.pago_desde, b.pago_hasta, b.concepto, b.nomina,
       b.dias_trabajados, b.dias_vacaciones, b.horas_ordinarias, b.horas_extra, b.horas_dobles,
       b.monto, b.monto_pago,
       nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado, c.dpi, c.nit, c.codigo_igss,
       ct.nombre_puesto AS puesto, ct.sueldo_base,
       l.grupo, l.descripcion, l.percepciones, l.deducciones, l.retenciones, l.gastos,
       e.nombre AS empresa, e.razon AS razon_empresa
FROM boletas_sueldos b
     LEFT JOIN contactos c ON c.id = b.empleado
     LEFT JOIN contratos_trabajo ct ON ct.id = b.contrato
     LEFT JOIN lineas_boletas_sueldos l ON l.boleta_sueldo = b.id
     LEFT JOIN grupos_lineas_boletas_sueldos g ON g.grupo = l.grupo
     LEFT JOIN empresas e ON e.id = (SELECT min(id) FROM empresas)
WHERE b.id IN {0}
ORDER BY b.numero, b.id, g.subtotal, g.orden, l.id
