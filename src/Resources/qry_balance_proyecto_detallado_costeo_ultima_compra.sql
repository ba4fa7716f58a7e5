SELECT c.grupo, c.nombre_rubro AS rubro, c.fecha, c.tipo, c.documento, c.descripcion, c.cantidad, c.costo, c.monto, c.enlace AS hyperlink
FROM proyectos_costos({1}, true) c
WHERE c.proyecto = {0}
UNION ALL
SELECT 'INGRESOS', i.tipo, i.fecha, i.tipo, i.documento, i.descripcion, 1, i.contratado + i.facturado + i.cobrado,
       i.contratado + i.facturado + i.cobrado, i.enlace
FROM proyectos_ingresos({1}) i
WHERE i.proyecto = {0}
ORDER BY 1 DESC, 2, 3, 5
