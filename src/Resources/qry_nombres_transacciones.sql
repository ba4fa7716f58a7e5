SELECT DISTINCT nombre FROM transacciones WHERE nombre IS NOT NULL AND nombre <> '' ORDER BY nombre
