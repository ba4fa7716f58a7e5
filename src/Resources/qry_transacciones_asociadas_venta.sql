-- The bank transactions linked to a sale: description (column 0), date (column 1), amount.
SELECT coalesce(td.abreviatura || ' ', '') || coalesce(t.numero, '') || coalesce(' ' || t.nombre, '') AS descripcion,
       t.fecha_emision AS fecha, tv.monto
FROM   transacciones_ventas tv JOIN transacciones t ON t.id = tv.transaccion
       LEFT JOIN tipos_documento td ON td.id = t.tipo_documento
WHERE  tv.venta = {0}
ORDER BY t.fecha_emision, t.id
