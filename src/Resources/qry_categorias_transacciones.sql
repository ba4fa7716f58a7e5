SELECT id, nombre
FROM categorias_transacciones
WHERE tipo = {0}
ORDER BY id < 0 DESC, nombre
