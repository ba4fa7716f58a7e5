-- Every account of the type {0} (balance or results); {1} is an extra condition.
SELECT id, codigo || ' - ' || nombre AS nombre
FROM cuentas_contables
WHERE balance = {0} {1}
ORDER BY codigo
