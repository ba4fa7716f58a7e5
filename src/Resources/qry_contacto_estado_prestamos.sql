SELECT p.id, p.numero, p.fecha_emision AS fecha, p.descripcion, p.monto, p.cuotas, p.primera_cuota,
       COALESCE(sum(l.monto) FILTER (WHERE COALESCE(r.fecha_emision, b.fecha_emision) <= {0}), 0) AS pagado,
       p.monto - COALESCE(sum(l.monto) FILTER (WHERE COALESCE(r.fecha_emision, b.fecha_emision) <= {0}), 0) AS saldo
FROM prestamos_terceros p
     LEFT JOIN lineas_prestamos_terceros l ON l.prestamo_terceros = p.id
     LEFT JOIN boletas_sueldos b ON l.boleta_sueldo = b.id
     LEFT JOIN prestamos_terceros_recibos r ON l.recibo = r.id
WHERE p.contacto = {1} AND p.fecha_emision <= {0}
GROUP BY p.id, p.numero, p.fecha_emision, p.descripcion, p.monto, p.cuotas, p.primera_cuota
ORDER BY p.fecha_emision, p.numero
