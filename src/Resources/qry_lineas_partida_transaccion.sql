SELECT l.id, cc.codigo, cc.nombre, l.descripcion, l.debe, l.haber, l.cuenta_contable
FROM lineas_partidas_transacciones l
     JOIN cuentas_contables cc ON l.cuenta_contable = cc.id
WHERE l.padre = {0}
ORDER BY l.haber, l.id
