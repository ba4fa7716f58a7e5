-- Bank transactions that disburse loan {0}: their description and date.
SELECT 'Transacción ' || coalesce(t.numero, '') || ' ' || descripcion_transaccion(t.nombre, t.concepto)
       || ' (' || to_char(tp.monto, 'FM999G999G990D00') || ')' AS transaccion,
       t.fecha_emision
FROM transacciones_prestamos_terceros tp
     JOIN transacciones t ON t.id = tp.transaccion
WHERE tp.prestamo_terceros = {0}
ORDER BY t.fecha_emision, t.id
