-- Purchases issued from {0} to {1} that are not fully paid, with what was paid.
SELECT c.id AS compra, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision,
       c.nit, c.nombre, c.monto,
       c.monto - (c.monto
        - COALESCE((SELECT SUM(tc.monto) FROM transacciones_compras tc JOIN transacciones t ON t.id = tc.transaccion
                    WHERE tc.compra = c.id AND NOT t.anulado AND t.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END)
                    FROM lineas_notas_compras l JOIN notas_compras n ON n.id = l.nota_compra
                    WHERE l.compra = c.id AND NOT COALESCE(n.anulado, false) AND n.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(r.monto) FROM retenciones r WHERE r.id IN (c.retencion, c.retencion_isr)), 0)) AS pagado,
       c.monto
        - COALESCE((SELECT SUM(tc.monto) FROM transacciones_compras tc JOIN transacciones t ON t.id = tc.transaccion
                    WHERE tc.compra = c.id AND NOT t.anulado AND t.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END)
                    FROM lineas_notas_compras l JOIN notas_compras n ON n.id = l.nota_compra
                    WHERE l.compra = c.id AND NOT COALESCE(n.anulado, false) AND n.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(r.monto) FROM retenciones r WHERE r.id IN (c.retencion, c.retencion_isr)), 0) AS saldo
FROM compras c
WHERE NOT COALESCE(c.anulado, false) AND c.fecha_emision BETWEEN {0} AND {1}
  AND c.monto
        - COALESCE((SELECT SUM(tc.monto) FROM transacciones_compras tc JOIN transacciones t ON t.id = tc.transaccion
                    WHERE tc.compra = c.id AND NOT t.anulado AND t.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END)
                    FROM lineas_notas_compras l JOIN notas_compras n ON n.id = l.nota_compra
                    WHERE l.compra = c.id AND NOT COALESCE(n.anulado, false) AND n.fecha_emision <= current_date), 0)
        - COALESCE((SELECT SUM(r.monto) FROM retenciones r WHERE r.id IN (c.retencion, c.retencion_isr)), 0) <> 0
ORDER BY c.nombre, c.fecha_emision
