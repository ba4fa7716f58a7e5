-- The chart of accounts in code order, for printing.
SELECT id, codigo, nombre, nivel,
       CASE WHEN saldo = 'D' THEN 'Deudor' ELSE 'Acreedor' END AS saldo,
       CASE WHEN balance THEN 'Balance' ELSE 'Resultados' END AS tipo,
       recibe_movimiento
FROM conta.cuentas
ORDER BY codigo
