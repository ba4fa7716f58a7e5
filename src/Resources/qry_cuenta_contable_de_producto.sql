SELECT cuenta_contable FROM asociaciones_productos WHERE producto = {0}
