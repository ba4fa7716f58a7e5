SELECT a.transaccion AS id_transaccion, a.tipo_linea AS tipo, d.numero, cc.codigo, cc.nombre AS cuenta, l.debe, l.haber
FROM transacciones_asociaciones a
     JOIN documentos_transacciones d ON d.tipo_linea = a.tipo_linea AND d.id_doc = a.id_doc
     JOIN (SELECT 'Compra'::text AS tipo, padre, cuenta_contable, debe, haber, id FROM lineas_partidas_compras
           UNION ALL SELECT 'Venta', padre, cuenta_contable, debe, haber, id FROM lineas_partidas_ventas
           UNION ALL SELECT 'Compra en dólares', padre, cuenta_contable, debe, haber, id FROM lineas_partidas_compras_dolares
           UNION ALL SELECT 'Boleta de Pago de Sueldo', padre, cuenta_contable, debe, haber, id FROM lineas_partidas_boletas_sueldos) l
       ON l.tipo = a.tipo_linea AND l.padre = a.id_doc
     JOIN cuentas_contables cc ON l.cuenta_contable = cc.id
WHERE a.transaccion IN {0}
ORDER BY a.transaccion, d.fecha, d.numero, l.haber, l.id
