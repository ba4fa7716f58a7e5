SELECT id
FROM contactos
WHERE COALESCE(nombres, '') = COALESCE({0}, '')
  AND COALESCE(apellidos, '') = COALESCE({1}, '')
  AND COALESCE(empresa, '') = COALESCE({2}, '')
  AND COALESCE(direccion, '') = COALESCE({3}, '')
ORDER BY id
LIMIT 1
