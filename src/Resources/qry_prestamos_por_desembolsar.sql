-- Loans granted by {0} that bank transactions have not yet paid out in full.
SELECT p.id, p.numero, p.fecha_emision AS fecha, nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado,
       p.descripcion, p.monto,
       coalesce((SELECT sum(tp.monto) FROM transacciones_prestamos_terceros tp WHERE tp.prestamo_terceros = p.id), 0) AS desembolsado,
       p.monto - coalesce((SELECT sum(tp.monto) FROM transacciones_prestamos_terceros tp WHERE tp.prestamo_terceros = p.id), 0) AS por_desembolsar
FROM prestamos_terceros p
     LEFT JOIN contactos c ON c.id = p.contacto
WHERE p.fecha_emision <= {0}
  AND p.monto > coalesce((SELECT sum(tp.monto) FROM transacciones_prestamos_terceros tp WHERE tp.prestamo_terceros = p.id), 0)
ORDER BY empleado, p.fecha_emision
