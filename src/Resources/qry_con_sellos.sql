-- Of the documents {0} = (id, tipo_doc) pairs, those carrying any of the stamps {1}.
SELECT DISTINCT d.id, d.tipo_doc FROM (VALUES {0}) AS d(id, tipo_doc)
JOIN motor.sellos_documentos sd ON sd.documento = d.id AND sd.tipo_doc = d.tipo_doc
WHERE sd.sello IN ({1})
