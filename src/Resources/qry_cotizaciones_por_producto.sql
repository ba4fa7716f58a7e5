-- Products quoted between two dates.
SELECT * FROM (
    SELECT p.codigo, p.nombre, p.categoria, SUM(l.cantidad) AS cantidad, count(DISTINCT c.id) AS cotizaciones
    FROM lineas_cotizaciones l JOIN cotizaciones c ON c.id = l.cotizacion JOIN productos p ON p.id = l.producto
    WHERE c.fecha_emision >= {0} AND c.fecha_emision <= {1}
    GROUP BY p.codigo, p.nombre, p.categoria
) x
WHERE TRUE {2}
ORDER BY x.categoria, x.codigo
