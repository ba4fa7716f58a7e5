SELECT l.padre AS id_transaccion, cc.codigo, cc.nombre AS cuenta, l.descripcion, l.debe, l.haber
FROM lineas_partidas_transacciones l
     JOIN cuentas_contables cc ON l.cuenta_contable = cc.id
WHERE l.padre IN {0}
ORDER BY l.padre, l.haber, l.id
