-- What settles purchase {0}: bank transactions, supplier notes and withholdings.
SELECT t.id, t.fecha_emision AS fecha, td.abreviatura || ' ' || COALESCE(t.numero, '') AS numero,
       t.nombre AS descripcion, t.monto, tc.monto AS pago, 'bancos'::text AS modulo, t.tipo_documento AS tipodoc
FROM transacciones_compras tc
     JOIN transacciones t ON t.id = tc.transaccion
     LEFT JOIN tipos_documento td ON td.id = t.tipo_documento
WHERE tc.compra = {0} AND NOT t.anulado
UNION ALL
SELECT n.id, n.fecha_emision, td.abreviatura || ' ' || COALESCE(n.numero, ''), n.concepto, n.monto,
       CASE WHEN n.tipo_documento = 13 THEN -l.monto ELSE l.monto END, 'notas', n.tipo_documento
FROM lineas_notas_compras l
     JOIN notas_compras n ON n.id = l.nota_compra
     LEFT JOIN tipos_documento td ON td.id = n.tipo_documento
WHERE l.compra = {0} AND NOT COALESCE(n.anulado, false)
UNION ALL
SELECT r.id, r.fecha_emision, td.abreviatura || ' ' || COALESCE(r.numero, ''), r.concepto, r.monto,
       r.monto, 'retenciones', r.tipo_documento
FROM compras c
     JOIN retenciones r ON r.id IN (c.retencion, c.retencion_isr)
     LEFT JOIN tipos_documento td ON td.id = r.tipo_documento
WHERE c.id = {0}
ORDER BY 2, 3
