SELECT sum(c.monto) FROM proyectos_costos({1}) c WHERE c.proyecto = {0} AND c.rubro = {2}
