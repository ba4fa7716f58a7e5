SELECT id, nombre, tipo FROM rubros_proyectos WHERE tipo IS NOT NULL ORDER BY orden
