-- Loan receipt {0} with the instalments it repays, for printing.
SELECT r.id, r.numero, r.fecha_emision AS fecha, r.monto, r.observaciones,
       nombre_cliente(c.nombres, c.apellidos, NULL) AS contacto, c.dpi,
       q.fecha AS fecha_cuota, q.monto AS monto_cuota,
       'Préstamo ' || coalesce(q.descripcion, '') || ' - ' || q.cuota || '/' || q.cuotas AS cuota,
       totales.monto AS total_cuotas
FROM prestamos_terceros_recibos r
     LEFT JOIN contactos c ON c.id = r.contacto
     LEFT JOIN cuotas_prestamos q ON q.recibo = r.id,
     (SELECT sum(l.monto) AS monto FROM lineas_prestamos_terceros l WHERE l.recibo = {0}) AS totales
WHERE r.id = {0}
ORDER BY q.fecha, q.id
