-- The highest number used so far in a series for a document type (the type, then the series).
SELECT max(numero) FROM ventas WHERE tipo_documento = {0} AND serie = {1}
