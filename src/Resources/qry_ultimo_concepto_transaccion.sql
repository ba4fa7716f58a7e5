SELECT concepto
FROM transacciones
WHERE nombre = {0}
ORDER BY fecha_emision DESC, id DESC
LIMIT 1
