-- Sales between two dates with the search stamps they carry (then an optional condition).
SELECT s.nombre AS sello, v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nombre, v.monto AS total
FROM   ventas v JOIN motor.sellos_documentos sd ON sd.documento = v.id AND sd.tipo_doc = v.tipo_documento
       JOIN motor.sellos s ON s.id = sd.sello
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false) {2}
ORDER BY s.nombre, v.fecha_emision, v.numero
