SELECT DISTINCT tipo AS nombre
FROM historial_contacto({0}, {1}, {2}, TRUE)
ORDER BY nombre
