SELECT id, nombre, saldo, afecta_costo FROM motivos_ajustes ORDER BY nombre
