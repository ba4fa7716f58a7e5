SELECT id, nombre, initcap(tipo) AS nombre_tipo, tipo
FROM categorias_transacciones
WHERE id > 0
ORDER BY tipo, nombre
