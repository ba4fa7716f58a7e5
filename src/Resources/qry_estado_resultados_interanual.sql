-- Income statement (report {0}) of year {1} (saldo1) and of the ten years before it (saldo2 to
-- saldo11), with their sum; {2} fiscal, {3} scenario ({4} and {5} are not used).
SELECT id, orden, codigo, COALESCE(nombre, grupo) AS nombre, nivel,
       (SELECT sum(coalesce(x, 0)) FROM unnest(saldos) AS x) AS total,
       coalesce(saldos[1], 0) AS saldo1,
       coalesce(saldos[2], 0) AS saldo2,
       coalesce(saldos[3], 0) AS saldo3,
       coalesce(saldos[4], 0) AS saldo4,
       coalesce(saldos[5], 0) AS saldo5,
       coalesce(saldos[6], 0) AS saldo6,
       coalesce(saldos[7], 0) AS saldo7,
       coalesce(saldos[8], 0) AS saldo8,
       coalesce(saldos[9], 0) AS saldo9,
       coalesce(saldos[10], 0) AS saldo10,
       coalesce(saldos[11], 0) AS saldo11
FROM conta.reportes_personalizados_en({0},
                                      ARRAY(SELECT make_date({1} - k, 1, 1) FROM generate_series(0, 10) AS k),
                                      ARRAY(SELECT make_date({1} - k, 12, 31) FROM generate_series(0, 10) AS k),
                                      {2}, {3})
