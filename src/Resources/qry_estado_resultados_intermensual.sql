-- Income statement (report {0}) month by month in year {1}: each month's amount and the year's
-- total; {2} fiscal, {3} scenario ({4} and {5} are not used).
SELECT id, orden, codigo, COALESCE(nombre, grupo) AS nombre, nivel,
       coalesce(saldos[12], 0) AS total,
       coalesce(saldos[1], 0) AS saldo1,
       coalesce(saldos[2], 0) - coalesce(saldos[1], 0) AS saldo2,
       coalesce(saldos[3], 0) - coalesce(saldos[2], 0) AS saldo3,
       coalesce(saldos[4], 0) - coalesce(saldos[3], 0) AS saldo4,
       coalesce(saldos[5], 0) - coalesce(saldos[4], 0) AS saldo5,
       coalesce(saldos[6], 0) - coalesce(saldos[5], 0) AS saldo6,
       coalesce(saldos[7], 0) - coalesce(saldos[6], 0) AS saldo7,
       coalesce(saldos[8], 0) - coalesce(saldos[7], 0) AS saldo8,
       coalesce(saldos[9], 0) - coalesce(saldos[8], 0) AS saldo9,
       coalesce(saldos[10], 0) - coalesce(saldos[9], 0) AS saldo10,
       coalesce(saldos[11], 0) - coalesce(saldos[10], 0) AS saldo11,
       coalesce(saldos[12], 0) - coalesce(saldos[11], 0) AS saldo12
FROM conta.reportes_personalizados_en({0},
                                      ARRAY(SELECT make_date({1}, 1, 1) FROM generate_series(1, 12)),
                                      ARRAY(SELECT (make_date({1}, m, 1) + interval '1 month' - interval '1 day')::date FROM generate_series(1, 12) AS m),
                                      {2}, {3})
