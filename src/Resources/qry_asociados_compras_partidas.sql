-- The journal entries of what settles purchase {0}.
SELECT l.id, td.abreviatura || ' ' || COALESCE(t.numero, '') AS numero, cc.codigo, cc.nombre, l.debe, l.haber,
       l.cuenta_contable AS id_cuenta
FROM transacciones_compras tc
     JOIN transacciones t ON t.id = tc.transaccion
     JOIN lineas_partidas_transacciones l ON l.padre = t.id
     JOIN cuentas_contables cc ON cc.id = l.cuenta_contable
     LEFT JOIN tipos_documento td ON td.id = t.tipo_documento
WHERE tc.compra = {0} AND NOT t.anulado
UNION ALL
SELECT l.id, td.abreviatura || ' ' || COALESCE(n.numero, ''), cc.codigo, cc.nombre, l.debe, l.haber, l.cuenta_contable
FROM lineas_notas_compras ln
     JOIN notas_compras n ON n.id = ln.nota_compra
     JOIN lineas_partidas_notas_compras l ON l.padre = n.id
     JOIN cuentas_contables cc ON cc.id = l.cuenta_contable
     LEFT JOIN tipos_documento td ON td.id = n.tipo_documento
WHERE ln.compra = {0}
UNION ALL
SELECT l.id, td.abreviatura || ' ' || COALESCE(r.numero, ''), cc.codigo, cc.nombre, l.debe, l.haber, l.cuenta_contable
FROM compras c
     JOIN retenciones r ON r.id IN (c.retencion, c.retencion_isr)
     JOIN lineas_partidas_retenciones l ON l.padre = r.id
     JOIN cuentas_contables cc ON cc.id = l.cuenta_contable
     LEFT JOIN tipos_documento td ON td.id = r.tipo_documento
WHERE c.id = {0}
ORDER BY 2, 1
