-- Bank transactions that pay salary advance {0}: their description and date.
SELECT 'Transacción ' || coalesce(t.numero, '') || ' ' || descripcion_transaccion(t.nombre, t.concepto)
       || ' (' || to_char(ta.monto, 'FM999G999G990D00') || ')' AS transaccion,
       t.fecha_emision
FROM transacciones_boletas_sueldos_anticipos ta
     JOIN transacciones t ON t.id = ta.transaccion
WHERE ta.boleta_sueldo_anticipo = {0}
ORDER BY t.fecha_emision, t.id
