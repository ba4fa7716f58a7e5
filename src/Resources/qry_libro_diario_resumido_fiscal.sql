-- One summary entry (number {3}, title {4}) of the movement from {0} to {1}, by account, dated
-- {2}; {5} the scenario.
SELECT {3}::varchar AS numero, {4}::varchar AS titulo, {2}::date AS fecha, c.codigo, c.nombre AS cuenta,
       sum(m.debe) AS debe, sum(m.haber) AS haber
FROM conta.movimientos({0}, {1}, true, {5}) m
     JOIN cuentas_contables c ON c.id = m.cuenta_contable
GROUP BY c.codigo, c.nombre
ORDER BY sum(m.haber) <> 0, c.codigo
