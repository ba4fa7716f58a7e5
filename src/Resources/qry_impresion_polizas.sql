-- The selected journal entries (ids {0}, e.g. " IN (1, 2)") with their lines, for printing.
SELECT p.id, p.numero, p.fecha_emision AS fecha, p.concepto, p.escenario, p.fiscal, p.apertura,
       c.codigo, c.nombre AS cuenta, l.descripcion, l.debe, l.haber,
       sum(l.debe) OVER (PARTITION BY p.id) AS total_debe,
       sum(l.haber) OVER (PARTITION BY p.id) AS total_haber
FROM polizas p
     LEFT JOIN lineas_polizas l ON l.padre = p.id
     LEFT JOIN cuentas_contables c ON c.id = l.cuenta_contable
WHERE p.id {0}
ORDER BY p.numero, p.id, l.id
