SELECT numero
FROM transacciones
WHERE tipo_documento = {0} AND cuenta_bancaria = {1} AND numero IS NOT NULL
ORDER BY length(numero) DESC, numero DESC
LIMIT 1
