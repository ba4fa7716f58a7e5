-- Report {0} (-1 the income statement) from {1} to {2}; {3} fiscal, {4} scenario.
SELECT id, orden, codigo, nombre, grupo, COALESCE(nombre, grupo) AS descripcion, saldo, nivel, titulo, operacion
FROM conta.reportes_personalizados({0}, {1}, {2}, {3}, {4})
