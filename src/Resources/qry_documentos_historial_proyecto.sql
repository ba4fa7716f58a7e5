SELECT DISTINCT tipo
FROM historial_proyecto(@proyecto, @del, @al, @sueldos)
ORDER BY tipo
