SELECT c.fecha, c.documento, c.descripcion, c.nombre_rubro AS rubro, c.monto, c.enlace
FROM proyectos_costos({0}) c
WHERE c.proyecto = {1} AND c.grupo = 'IMPUESTOS'
ORDER BY c.fecha, c.documento
