SELECT c.fecha, c.documento, c.descripcion, c.nombre_rubro AS rubro, c.cantidad, c.costo, c.monto, c.enlace
FROM proyectos_costos({0}, true) c
WHERE c.proyecto = {1} AND c.grupo = 'MATERIALES'
ORDER BY c.fecha, c.documento
