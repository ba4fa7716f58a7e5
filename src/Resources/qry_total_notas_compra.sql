-- What the supplier notes change of purchase {0}: credit notes lower it, debit notes raise it.
SELECT SUM(CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END)
FROM lineas_notas_compras l
     JOIN notas_compras n ON n.id = l.nota_compra
WHERE l.compra = {0} AND NOT COALESCE(n.anulado, false)
