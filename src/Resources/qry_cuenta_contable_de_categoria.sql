SELECT cuenta_contable FROM asociaciones_categorias WHERE categoria = {0}
