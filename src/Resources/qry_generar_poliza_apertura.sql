-- Lines of the opening entry {0} from the balances of the year {1} to {2}: each balance account
-- with its balance on its side, and the year's result (income minus expenses) on the account of
-- the general association "resultados".
INSERT INTO lineas_polizas (padre, cuenta_contable, debe, haber)
SELECT {0}, s.cuenta, greatest(s.debe - s.haber, 0), greatest(s.haber - s.debe, 0)
FROM conta.sumas({1}, {2}, false, NULL) s
     JOIN cuentas_contables c ON c.id = s.cuenta
WHERE c.balance AND s.debe <> s.haber
  AND NOT EXISTS (SELECT 1 FROM relaciones h WHERE h.padre = c.id AND h.nivel > 0)
UNION ALL
SELECT {0}, ag.resultados, greatest(r.neto, 0), greatest(-r.neto, 0)
FROM asociaciones_generales ag,
     (SELECT sum(s.debe - s.haber) AS neto
      FROM conta.sumas({1}, {2}, false, NULL) s
           JOIN cuentas_contables c ON c.id = s.cuenta
      WHERE NOT c.balance
        AND NOT EXISTS (SELECT 1 FROM relaciones h WHERE h.padre = c.id AND h.nivel > 0)) r
WHERE ag.id = 1 AND ag.resultados IS NOT NULL AND r.neto <> 0
