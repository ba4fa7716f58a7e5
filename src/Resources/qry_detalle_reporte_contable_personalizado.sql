-- The accounts under heading {0}.
SELECT rc.id, c.codigo, c.nombre
FROM conta.reportes_cuentas_titulos rc
     JOIN cuentas_contables c ON c.id = rc.cuenta_contable
WHERE rc.titulo = {0}
ORDER BY c.codigo
