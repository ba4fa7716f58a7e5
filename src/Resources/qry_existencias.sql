-- Stock per product and warehouse at a date; the second and third arguments filter categories and warehouses.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria, s.bodega, b.nombre AS nombre_bodega, s.existencia, p.minimo, p.maximo
    FROM (SELECT e.producto, e.bodega, SUM(e.cantidad) AS existencia FROM existencias_bodega e WHERE e.fecha <= {0} GROUP BY e.producto, e.bodega) s JOIN productos p ON p.id = s.producto JOIN bodegas b ON b.id = s.bodega
    WHERE NOT p.desactivado
) x
WHERE x.existencia <> 0 {1} {2}
ORDER BY x.nombre_bodega, x.categoria, x.codigo
