SELECT cuenta_contable FROM asociaciones_cuentas_bancarias WHERE cuenta_bancaria = {0}
