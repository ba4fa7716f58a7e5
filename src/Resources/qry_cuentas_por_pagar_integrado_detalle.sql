-- The payments up to {0} of the credit purchases: bank transactions and supplier notes.
SELECT tc.compra, 'Transacción' AS tipo, t.numero, t.fecha_emision AS fecha, tc.monto
FROM transacciones_compras tc
     JOIN transacciones t ON t.id = tc.transaccion
     JOIN compras c ON c.id = tc.compra
WHERE NOT t.anulado AND t.fecha_emision <= {0} AND COALESCE(c.vence, 0) > 0
UNION ALL
SELECT l.compra, CASE WHEN n.tipo_documento = 13 THEN 'Nota de Débito' ELSE 'Nota de Crédito' END, n.numero,
       n.fecha_emision, CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END
FROM lineas_notas_compras l
     JOIN notas_compras n ON n.id = l.nota_compra
     JOIN compras c ON c.id = l.compra
WHERE NOT COALESCE(n.anulado, false) AND n.fecha_emision <= {0} AND COALESCE(c.vence, 0) > 0
ORDER BY 1, 4
