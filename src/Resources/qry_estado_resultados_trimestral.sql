-- Income statement (report {0}) quarter by quarter in year {1}: each quarter's amount and the
-- year's total; {2} fiscal, {3} scenario ({4} and {5} are not used).
SELECT id, orden, codigo, COALESCE(nombre, grupo) AS nombre, nivel,
       coalesce(saldos[4], 0) AS total,
       coalesce(saldos[1], 0) AS saldo1,
       coalesce(saldos[2], 0) - coalesce(saldos[1], 0) AS saldo2,
       coalesce(saldos[3], 0) - coalesce(saldos[2], 0) AS saldo3,
       coalesce(saldos[4], 0) - coalesce(saldos[3], 0) AS saldo4
FROM conta.reportes_personalizados_en({0},
                                      ARRAY(SELECT make_date({1}, 1, 1) FROM generate_series(1, 4)),
                                      ARRAY(SELECT (make_date({1}, 3 * q, 1) + interval '1 month' - interval '1 day')::date FROM generate_series(1, 4) AS q),
                                      {2}, {3})
