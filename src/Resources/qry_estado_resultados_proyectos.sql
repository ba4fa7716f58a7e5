WITH s AS (
    SELECT r.padre AS cuenta, sum(m.debe) AS debe, sum(m.haber) AS haber
    FROM conta.proyectos_movimientos({1}, {2}, {3}) m
         JOIN relaciones r ON r.hijo = m.cuenta_contable
    GROUP BY r.padre
)
SELECT {0} AS reporte, c.id, c.codigo, c.nombre,
       CASE WHEN c.saldo_raiz = 'H' THEN s.haber - s.debe ELSE s.debe - s.haber END AS saldo, c.nivel,
       CASE WHEN c.saldo_raiz = 'H' THEN 'INGRESOS' ELSE 'EGRESOS' END AS grupo
FROM conta.cuentas c
     JOIN s ON s.cuenta = c.id
WHERE NOT c.balance AND s.debe <> s.haber
ORDER BY c.saldo_raiz <> 'H', c.codigo
