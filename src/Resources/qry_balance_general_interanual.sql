-- Balance sheet at the end of year {0} (saldo1) and of the ten years before it (saldo2 to
-- saldo11); {1} fiscal, {2} scenario, {3} and {4} the asset and liability-and-equity groups.
SELECT id, codigo, nombre, nivel, grupo,
       saldos[1] AS saldo1,
       saldos[2] AS saldo2,
       saldos[3] AS saldo3,
       saldos[4] AS saldo4,
       saldos[5] AS saldo5,
       saldos[6] AS saldo6,
       saldos[7] AS saldo7,
       saldos[8] AS saldo8,
       saldos[9] AS saldo9,
       saldos[10] AS saldo10,
       saldos[11] AS saldo11
FROM conta.balance_general_en(ARRAY(SELECT make_date({0} - k, 12, 31) FROM generate_series(0, 10) AS k),
                              {1}, {2}, {3}, {4})
