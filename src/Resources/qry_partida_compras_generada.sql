-- The debits of purchase {0}'s entry, one per account: each line's amount without IVA goes to
-- the account of its product, else of its category, else the general inventory account.
SELECT cuenta, round(SUM(neto), 2) AS monto
FROM (SELECT COALESCE(ap.cuenta_contable, ac.cuenta_contable, ag.inventario, ag.compra_mercaderia) AS cuenta,
             l.monto / (1 + COALESCE(c.iva, 0)) AS neto
      FROM lineas_compras l
           JOIN compras c ON c.id = l.compra
           LEFT JOIN productos p ON p.id = l.producto
           LEFT JOIN asociaciones_productos ap ON ap.producto = l.producto
           LEFT JOIN asociaciones_categorias ac ON ac.categoria = p.categoria
           LEFT JOIN asociaciones_generales ag ON ag.id = 1
      WHERE l.compra = {0}) x
WHERE cuenta IS NOT NULL
GROUP BY cuenta
ORDER BY cuenta
