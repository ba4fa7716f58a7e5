SELECT tipo_linea AS tipo, fecha, numero, nombre, total, asociado, por_asociar, id_doc AS id,
       CASE tipo_linea WHEN 'Compra' THEN (SELECT c.tipo_documento FROM compras c WHERE c.id = id_doc) || ',' || id_doc
                       WHEN 'Venta' THEN (SELECT v.tipo_documento FROM ventas v WHERE v.id = id_doc) || ',' || id_doc
                       WHEN 'Boleta de Pago de Sueldo' THEN '24,' || id_doc
                       WHEN 'Recibo' THEN '0,' || id_doc || ',Recibo de Caja'
                       WHEN 'Anticipo de Sueldo' THEN '0,' || id_doc || ',' || tipo_linea
                       WHEN 'Préstamo a Empleado' THEN '0,' || id_doc || ',' || tipo_linea
                       WHEN 'Recibo de Préstamo a Empleado' THEN '0,' || id_doc || ',' || tipo_linea END AS hyperlink
FROM documentos_transacciones
WHERE fecha BETWEEN {0} AND {1} AND NOT anulado AND por_asociar <> 0
ORDER BY tipo_linea, fecha, numero
