-- Salary slips dated by {0} whose net pay the bank transactions dated by then have not paid in
-- full.
SELECT b.id, b.numero, b.fecha_emision AS fecha, b.nomina, nombre_cliente(c.nombres, c.apellidos, NULL) AS empleado,
       b.monto_pago, coalesce(p.pagado, 0) AS pagado, b.monto_pago - coalesce(p.pagado, 0) AS por_pagar
FROM boletas_sueldos b
     LEFT JOIN contactos c ON c.id = b.empleado
     LEFT JOIN LATERAL (SELECT sum(tb.monto) AS pagado
                        FROM transacciones_boletas_sueldos tb JOIN transacciones t ON t.id = tb.transaccion
                        WHERE tb.boleta_sueldo = b.id AND NOT t.anulado AND t.fecha_emision <= {0}) p ON true
WHERE NOT coalesce(b.anulado, false) AND b.fecha_emision <= {0}
  AND b.monto_pago > coalesce(p.pagado, 0)
ORDER BY empleado, b.fecha_emision
