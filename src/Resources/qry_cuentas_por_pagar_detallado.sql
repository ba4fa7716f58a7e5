-- Each credit purchase not fully paid at {0}, with its balance and due date.
SELECT * FROM (SELECT c.id AS compra, c.tipo_documento, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero,
       c.fecha_emision, c.fecha_emision + COALESCE(c.vence, 0) AS fecha_vence, c.vence, c.nit, c.nombre,
       c.concepto, c.monto,
       c.monto
        - COALESCE((SELECT SUM(tc.monto) FROM transacciones_compras tc JOIN transacciones t ON t.id = tc.transaccion
                    WHERE tc.compra = c.id AND NOT t.anulado AND t.fecha_emision <= {0}), 0)
        - COALESCE((SELECT SUM(CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END)
                    FROM lineas_notas_compras l JOIN notas_compras n ON n.id = l.nota_compra
                    WHERE l.compra = c.id AND NOT COALESCE(n.anulado, false) AND n.fecha_emision <= {0}), 0)
        - COALESCE((SELECT SUM(r.monto) FROM retenciones r WHERE r.id IN (c.retencion, c.retencion_isr)), 0) AS saldo
FROM compras c
WHERE NOT COALESCE(c.anulado, false) AND c.fecha_emision <= {0} AND COALESCE(c.vence, 0) > 0) x
WHERE saldo <> 0
ORDER BY nombre, fecha_emision, numero
