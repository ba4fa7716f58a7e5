SELECT p.codigo AS codigo_proyecto, p.descripcion AS proyecto, c.fecha, c.documento, c.descripcion, c.monto,
       t.fecha_emision AS fecha_pago, td.abreviatura || ' ' || coalesce(t.numero, '') AS pago
FROM fondos_bancos_lineas l
     JOIN transacciones t ON l.transaccion = t.id AND NOT t.anulado
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN transacciones_compras tc ON tc.transaccion = t.id
     JOIN proyectos_costos({0}) c ON c.tipo_documento IN (3, 4, 14, 21) AND c.id_doc = tc.compra
     JOIN proyectos p ON c.proyecto = p.id
WHERE l.fondo_bancos = {1} AND t.fecha_emision <= {0}
ORDER BY p.codigo, c.fecha, c.documento
