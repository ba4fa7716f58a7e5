UPDATE transacciones SET fiscal = cb.fiscal
FROM cuentas_bancarias cb
WHERE cb.id = {0} AND transacciones.cuenta_bancaria = cb.id AND transacciones.fiscal IS DISTINCT FROM cb.fiscal
