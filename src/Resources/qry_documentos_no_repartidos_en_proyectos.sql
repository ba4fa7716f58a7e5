SELECT doc.tabla AS documento_tipo, td.nombre AS tipo, concat_ws('-', nullif(doc.serie, ''), doc.numero) AS numero, doc.fecha,
       doc.nombre, doc.concepto
FROM documentos doc
     LEFT JOIN tipos_documento td ON td.id = doc.tipo_documento
WHERE doc.fecha BETWEEN {0} AND {1} AND NOT doc.anulado AND doc.tabla <> 'compras_dolares'
  AND NOT EXISTS (SELECT 1 FROM proyectos_documentos d WHERE d.tabla = doc.tabla AND d.documento = doc.id)
ORDER BY doc.fecha, doc.tabla, numero
