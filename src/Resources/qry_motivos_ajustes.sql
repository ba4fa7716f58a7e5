SELECT id, nombre, saldo, afecta_costo FROM motivos_ajustes WHERE id > 2 OR id IN (SELECT DISTINCT motivo FROM ajustes) ORDER BY nombre
