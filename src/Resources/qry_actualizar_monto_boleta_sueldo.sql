-- Stores the totals of salary slip {0}: monto is the cost its entry carries, monto_pago what the
-- employee receives.
UPDATE boletas_sueldos b
SET monto = t.monto_contable,
    monto_pago = t.monto_a_pagar
FROM totales_boletas_sueldos() t
WHERE t.id = b.id AND b.id = {0}
