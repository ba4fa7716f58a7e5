-- Every expense category, the fixed ones first.
SELECT id, nombre FROM egresos ORDER BY id > 0, nombre
