SELECT a.id, a.id_doc, d.fecha, d.numero, d.nombre, d.total, a.monto AS asociado, a.tipo_linea,
       a.id AS linea, a.id_doc AS doc, d.nombre AS descripcion, a.monto AS esta_transaccion, d.por_asociar,
       CASE a.tipo_linea WHEN 'Recibo' THEN 'Recibo de Caja' WHEN 'Recibo Cuenta Ajena' THEN 'Recibo'
                         WHEN 'Compra' THEN d.tipo_busqueda ELSE a.tipo_linea END AS tipodoc_nombre,
       CASE a.tipo_linea WHEN 'Venta' THEN v.tipo_documento WHEN 'Compra' THEN c.tipo_documento
                         WHEN 'Compra en dólares' THEN 19 WHEN 'Boleta de Pago de Sueldo' THEN 24 END AS tipodoc
FROM transacciones_asociaciones a
     JOIN documentos_transacciones d ON d.tipo_linea = a.tipo_linea AND d.id_doc = a.id_doc
     LEFT JOIN ventas v ON a.tipo_linea = 'Venta' AND v.id = a.id_doc
     LEFT JOIN compras c ON a.tipo_linea = 'Compra' AND c.id = a.id_doc
WHERE a.transaccion = {0}
