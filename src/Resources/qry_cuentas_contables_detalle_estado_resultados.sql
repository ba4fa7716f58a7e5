-- The accounts not yet under a header line of the income-statement structure: the results
-- accounts first, then the balance accounts (an inventory account goes under the cost-of-sales
-- line, marked inventario).
SELECT id, codigo || ' - ' || nombre AS nombre
FROM cuentas_contables
WHERE id NOT IN (SELECT cuenta_contable FROM detalle_estado_resultados)
ORDER BY balance, codigo
