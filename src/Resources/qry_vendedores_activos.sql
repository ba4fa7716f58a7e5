SELECT id, nombres || ' ' || COALESCE(apellidos, '') AS nombre
FROM vendedores
WHERE NOT desactivado OR id = {0}
ORDER BY id <> {0}, nombre
