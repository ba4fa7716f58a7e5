-- Stamps carried by the listed documents, {0} = (id, tipo_doc) pairs; item 0 stands for "no stamp".
SELECT id, nombre FROM (
    SELECT 0 AS id, '< sin sello >' AS nombre, 0 AS orden
    UNION
    SELECT s.id, s.nombre, 1 FROM motor.sellos s JOIN motor.sellos_documentos sd ON sd.sello = s.id
    WHERE (sd.documento, sd.tipo_doc) IN ({0})
) base ORDER BY orden, nombre
