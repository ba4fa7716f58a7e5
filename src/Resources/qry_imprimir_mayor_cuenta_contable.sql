-- Ledger of account {0} from {1} to {2} ({3} fiscal, {4} scenario) for printing: the opening
-- balance, then each line with the running balance.
SELECT NULL::date AS fecha, NULL::varchar AS numero, 'Saldo inicial' AS descripcion,
       NULL::numeric AS debe, NULL::numeric AS haber,
       saldo_inicial_cuenta_contable({0}, {1}, {3}, {4}) AS saldo, NULL::varchar AS codigo
UNION ALL
SELECT * FROM (
    SELECT m.fecha, m.numero, m.descripcion, m.debe, m.haber,
           saldo_inicial_cuenta_contable({0}, {1}, {3}, {4})
           + sum(CASE WHEN c.saldo = 'H' THEN m.haber - m.debe ELSE m.debe - m.haber END)
                 OVER (ORDER BY m.fecha, m.numero, m.linea),
           m.codigo
    FROM mayor_cuenta_contable({0}, {1}, {2}, {3}, {4}) m, cuentas_contables c
    WHERE c.id = {0}
    ORDER BY m.fecha, m.numero, m.linea) AS lineas
