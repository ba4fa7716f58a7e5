-- Instalments of loan {0}, numbered, with the slip or receipt that repaid each.
SELECT q.id, q.cuota, q.fecha, q.monto,
       coalesce('Boleta ' || b.numero, 'Recibo ' || r.numero) AS pagada_con,
       q.boleta_sueldo, q.recibo
FROM cuotas_prestamos q
     LEFT JOIN boletas_sueldos b ON b.id = q.boleta_sueldo
     LEFT JOIN prestamos_terceros_recibos r ON r.id = q.recibo
WHERE q.prestamo_terceros = {0}
ORDER BY q.fecha, q.id
