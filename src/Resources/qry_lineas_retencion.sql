-- The sales IVA withholding {0} covers, with what was withheld of each.
SELECT v.id, td.nombre AS tipo, v.serie, v.numero, v.fecha_emision AS fecha, v.monto, v.retenido
FROM ventas v
     LEFT JOIN tipos_documento td ON td.id = v.tipo_documento
WHERE v.retencion = {0}
ORDER BY v.fecha_emision, v.id
