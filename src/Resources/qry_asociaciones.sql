-- Every account association, with the account and what it is associated with; tipo is 0 for a
-- bank account, 1 for a category and 2 for a product.
SELECT a.id, c.codigo || ' - ' || c.nombre AS cuenta_contable,
       b.abreviatura || ' ' || cb.numero || coalesce(' ' || cb.nombre, '') AS asociacion, 0 AS tipo
FROM asociaciones_cuentas_bancarias a
     JOIN cuentas_bancarias cb ON cb.id = a.cuenta_bancaria
     LEFT JOIN bancos b ON b.id = cb.banco
     LEFT JOIN cuentas_contables c ON c.id = a.cuenta_contable
UNION ALL
SELECT a.id, c.codigo || ' - ' || c.nombre, a.categoria, 1
FROM asociaciones_categorias a
     LEFT JOIN cuentas_contables c ON c.id = a.cuenta_contable
UNION ALL
SELECT a.id, c.codigo || ' - ' || c.nombre, p.codigo || ' - ' || p.nombre, 2
FROM asociaciones_productos a
     JOIN productos p ON p.id = a.producto
     LEFT JOIN cuentas_contables c ON c.id = a.cuenta_contable
ORDER BY tipo, asociacion
