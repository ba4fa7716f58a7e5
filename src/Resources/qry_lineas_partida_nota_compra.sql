-- The journal entry of document {0}: id, codigo, nombre, descripcion, debe, haber, cuenta.
SELECT l.id, cc.codigo, cc.nombre, l.descripcion, l.debe, l.haber, l.cuenta_contable
FROM lineas_partidas_notas_compras l
     JOIN cuentas_contables cc ON l.cuenta_contable = cc.id
WHERE l.padre = {0}
ORDER BY l.haber, l.id
