SELECT d.tabla AS documento_tipo, td.nombre AS tipo, concat_ws('-', nullif(doc.serie, ''), doc.numero) AS numero, doc.fecha,
       doc.nombre, p.codigo AS proyecto, p.descripcion, d.monto, round(d.proporcion * 100, 2) AS porcentaje
FROM proyectos_documentos d
     JOIN documentos doc ON doc.tabla = d.tabla AND doc.id = d.documento
     JOIN proyectos p ON d.proyecto = p.id
     LEFT JOIN tipos_documento td ON td.id = doc.tipo_documento
WHERE doc.fecha BETWEEN {0} AND {1} AND NOT doc.anulado
ORDER BY doc.fecha, d.tabla, numero, p.codigo
