-- Balance sheet at the end of each quarter of year {0}; {1} fiscal, {2} scenario, {3} and {4} the
-- asset and liability-and-equity groups.
SELECT id, codigo, nombre, nivel, grupo,
       saldos[1] AS saldo1, saldos[2] AS saldo2, saldos[3] AS saldo3, saldos[4] AS saldo4
FROM conta.balance_general_en(ARRAY(SELECT (make_date({0}, 3 * q, 1) + interval '1 month' - interval '1 day')::date
                                    FROM generate_series(1, 4) AS q),
                              {1}, {2}, {3}, {4})
