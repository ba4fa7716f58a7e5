SELECT i.fecha, i.tipo, i.documento, i.descripcion, i.contratado + i.facturado AS cargo, i.cobrado AS abono,
       sum(i.facturado - i.cobrado) OVER (ORDER BY i.fecha NULLS FIRST, i.tipo, i.id_doc) AS saldo
FROM proyectos_ingresos({1}) i
WHERE i.proyecto = {0} AND i.tipo <> 'Contrato'
UNION ALL
SELECT i.fecha, i.tipo, i.documento, i.descripcion, i.contratado, 0, NULL
FROM proyectos_ingresos({1}) i
WHERE i.proyecto = {0} AND i.tipo = 'Contrato'
ORDER BY 1 NULLS FIRST, 2
