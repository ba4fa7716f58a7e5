-- The purchases IVA withholding {0} covers, with what was withheld of each.
SELECT c.id, td.nombre AS tipo, c.serie, c.numero, c.fecha_emision AS fecha, c.monto, c.retenido
FROM compras c
     LEFT JOIN tipos_documento td ON td.id = c.tipo_documento
WHERE c.retencion = {0}
ORDER BY c.fecha_emision, c.id
