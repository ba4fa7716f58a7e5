-- Of the documents {0} = (id, tipo_doc) pairs, those without stamps.
SELECT d.id, d.tipo_doc FROM (VALUES {0}) AS d(id, tipo_doc)
WHERE NOT EXISTS (SELECT 1 FROM motor.sellos_documentos sd WHERE sd.documento = d.id AND sd.tipo_doc = d.tipo_doc)
