-- Entry lines of journal entry {0}: id, codigo, nombre, descripcion, debe, haber, id_cuenta.
SELECT l.id, c.codigo, c.nombre, l.descripcion, l.debe, l.haber, c.id AS id_cuenta
FROM lineas_polizas l
     JOIN cuentas_contables c ON c.id = l.cuenta_contable
WHERE l.padre = {0}
ORDER BY l.id
