-- Loans at {0}: each loan with what has been repaid (on slips or receipts dated by then) and its
-- balance.
SELECT p.id, p.numero, p.fecha_emision AS fecha, nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado,
       p.descripcion, p.monto, p.cuotas,
       coalesce(sum(q.monto) FILTER (WHERE coalesce(b.fecha_emision, r.fecha_emision) <= {0}), 0) AS pagado,
       p.monto - coalesce(sum(q.monto) FILTER (WHERE coalesce(b.fecha_emision, r.fecha_emision) <= {0}), 0) AS saldo
FROM prestamos_terceros p
     LEFT JOIN contactos c ON c.id = p.contacto
     LEFT JOIN cuotas_prestamos q ON q.prestamo_terceros = p.id
     LEFT JOIN boletas_sueldos b ON b.id = q.boleta_sueldo
     LEFT JOIN prestamos_terceros_recibos r ON r.id = q.recibo
WHERE p.fecha_emision <= {0}
GROUP BY p.id, p.numero, p.fecha_emision, c.nombres, c.apellidos, p.descripcion, p.monto, p.cuotas
ORDER BY empleado, p.fecha_emision
