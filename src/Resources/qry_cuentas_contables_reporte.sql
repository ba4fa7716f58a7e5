-- Accounts of the type {0} (balance or results) not yet under a heading; {1} narrows the headings
-- looked at (those of one report).
SELECT id, codigo || ' - ' || nombre AS nombre
FROM cuentas_contables
WHERE balance = {0}
  AND id NOT IN (SELECT conta.reportes_cuentas_titulos.cuenta_contable
                 FROM conta.reportes_cuentas_titulos
                      JOIN conta.reportes_titulos ON conta.reportes_titulos.id = conta.reportes_cuentas_titulos.titulo
                 {1})
ORDER BY codigo
