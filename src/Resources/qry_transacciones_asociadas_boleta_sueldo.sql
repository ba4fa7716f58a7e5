-- Bank transactions that pay salary slip {0}: their description and date.
SELECT 'Transacción ' || coalesce(t.numero, '') || ' ' || descripcion_transaccion(t.nombre, t.concepto)
       || ' (' || to_char(tb.monto, 'FM999G999G990D00') || ')' AS transaccion,
       t.fecha_emision
FROM transacciones_boletas_sueldos tb
     JOIN transacciones t ON t.id = tb.transaccion
WHERE tb.boleta_sueldo = {0}
ORDER BY t.fecha_emision, t.id
