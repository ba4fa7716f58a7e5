-- Movement of each account in every month of year {0}; {1} fiscal, {2} scenario.
SELECT id, codigo, nombre, nivel,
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
       saldos[11] AS saldo11,
       saldos[12] AS saldo12
FROM conta.saldos_en(ARRAY(SELECT make_date({0}, m, 1) FROM generate_series(1, 12) AS m),
                     ARRAY(SELECT (make_date({0}, m, 1) + interval '1 month' - interval '1 day')::date FROM generate_series(1, 12) AS m),
                     {1}, {2})
ORDER BY codigo
