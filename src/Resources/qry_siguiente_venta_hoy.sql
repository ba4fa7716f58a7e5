-- The highest number used on a date in a series for a document type (date, type, series).
SELECT max(numero) FROM ventas WHERE fecha_emision = {0} AND tipo_documento = {1} AND serie = {2}
