-- The journal entries of the selected documents (ids {0}, e.g. " IN (1, 2)") with their lines, for
-- printing: a Póliza's own lines or the entry of any other document.
SELECT d.padre AS id, d.numero, d.fecha, d.nombre, d.concepto, d.escenario, d.fiscal, d.apertura,
       c.codigo, c.nombre AS cuenta, d.descripcion, d.debe, d.haber,
       sum(d.debe) OVER (PARTITION BY d.padre) AS total_debe,
       sum(d.haber) OVER (PARTITION BY d.padre) AS total_haber
FROM lineas_documentos d
     LEFT JOIN cuentas_contables c ON c.id = d.cuenta_contable
WHERE d.padre {0}
ORDER BY d.numero, d.padre, d.id
