-- The import budget of a quotation's lines (@p0), one row a line, in the order of the
-- quotation's lines; see importacion_cotizacion for each column.
SELECT id, grupo, producto, nombre, fob, envio, arancel, iva, aduanales, cop, costo, margen,
       subtotal, descuento, total, cantidad, gran_total, precio, id_producto, observaciones
FROM   importacion_cotizacion(@p0)
ORDER BY grupo NULLS FIRST, orden, id
