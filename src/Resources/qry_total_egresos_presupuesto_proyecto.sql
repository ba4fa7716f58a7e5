SELECT sum(costo * cantidad) FROM lineas_presupuestos_proyecto WHERE proyecto = {0} {1}
