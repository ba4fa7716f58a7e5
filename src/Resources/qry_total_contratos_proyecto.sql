SELECT count(*) FROM contratos WHERE proyecto = {0}
