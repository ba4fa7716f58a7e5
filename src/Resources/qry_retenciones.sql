-- Withholdings of type {2} issued from {0} to {1}.
SELECT r.id, td.nombre AS tipo, r.serie, r.numero, r.fecha_emision, r.fecha_contable, r.nit, r.nombre,
       r.concepto, r.monto
FROM retenciones r
     LEFT JOIN tipos_documento td ON td.id = r.tipo_documento
WHERE r.tipo_documento = {2} AND r.fecha_emision BETWEEN {0} AND {1} AND NOT COALESCE(r.anulado, false)
ORDER BY r.fecha_emision, r.serie, r.numero
