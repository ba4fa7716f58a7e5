SELECT id, nombre FROM listas_precios ORDER BY id
