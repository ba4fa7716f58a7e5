SELECT f.codigo AS codigo_fondo, f.nombre AS fondo, c.fecha, c.documento, c.descripcion, c.monto,
       t.fecha_emision AS fecha_pago, td.abreviatura || ' ' || coalesce(t.numero, '') AS pago, c.enlace
FROM proyectos_costos({0}) c
     JOIN transacciones_compras tc ON c.tipo_documento IN (3, 4, 14, 21) AND tc.compra = c.id_doc
     JOIN transacciones t ON tc.transaccion = t.id AND NOT t.anulado
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN fondos_bancos_lineas l ON l.transaccion = t.id
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
WHERE c.proyecto = {1}
ORDER BY f.codigo, c.fecha, c.documento
