-- The bank transactions linked to a cash receipt: description (column 0), date (column 1), amount.
SELECT coalesce(td.abreviatura || ' ', '') || coalesce(t.numero, '') || coalesce(' ' || t.nombre, '') AS descripcion,
       t.fecha_emision AS fecha, tr.monto
FROM   transacciones_recibos tr JOIN transacciones t ON t.id = tr.transaccion
       LEFT JOIN tipos_documento td ON td.id = t.tipo_documento
WHERE  tr.recibo = {0}
ORDER BY t.fecha_emision, t.id
