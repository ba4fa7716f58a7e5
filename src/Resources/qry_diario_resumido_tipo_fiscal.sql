-- Movement from {0} to {1} by document type and account; {2} the scenario.
SELECT m.tipo_documento, t.nombre AS tipo, c.codigo, c.nombre AS cuenta, sum(m.debe) AS debe, sum(m.haber) AS haber
FROM conta.movimientos({0}, {1}, true, {2}) m
     JOIN cuentas_contables c ON c.id = m.cuenta_contable
     LEFT JOIN (SELECT DISTINCT ON (tipo_doc) tipo_doc, nombre FROM tipos_busqueda ORDER BY tipo_doc, orden) t ON t.tipo_doc = m.tipo_documento
GROUP BY m.tipo_documento, t.nombre, c.codigo, c.nombre
ORDER BY m.tipo_documento, sum(m.haber) <> 0, c.codigo
