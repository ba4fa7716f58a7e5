-- Entry lines of salary slip {0}: id, codigo, nombre, descripcion, debe, haber, id_cuenta.
SELECT l.id, c.codigo, c.nombre, l.descripcion, l.debe, l.haber, c.id AS id_cuenta
FROM lineas_partidas_boletas_sueldos l
     JOIN cuentas_contables c ON c.id = l.cuenta_contable
WHERE l.padre = {0}
ORDER BY l.id
