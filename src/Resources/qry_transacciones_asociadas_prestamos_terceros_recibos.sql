-- Bank transactions that collect loan receipt {0}: their description and date.
SELECT 'Transacción ' || coalesce(t.numero, '') || ' ' || descripcion_transaccion(t.nombre, t.concepto)
       || ' (' || to_char(tr.monto, 'FM999G999G990D00') || ')' AS transaccion,
       t.fecha_emision
FROM transacciones_prestamos_terceros_recibos tr
     JOIN transacciones t ON t.id = tr.transaccion
WHERE tr.recibo = {0}
ORDER BY t.fecha_emision, t.id
