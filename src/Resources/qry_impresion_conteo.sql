-- A count to print: counted, stock, difference and its cost per product; the fourth argument
-- may join diferencias to keep only the products with a difference.
WITH todos AS (
    SELECT l.producto, p.codigo, p.nombre, p.categoria, SUM(l.cantidad) AS cantidad,
           COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = l.producto AND e.bodega = {1} AND e.fecha <= {2}), 0) AS actual,
           COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= {2}
                     ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0) AS costo
    FROM lineas_conteos l JOIN productos p ON p.id = l.producto
    WHERE l.conteo = {0}
    GROUP BY l.producto, p.codigo, p.nombre, p.categoria
), diferencias AS (
    SELECT producto FROM todos WHERE cantidad <> actual
)
SELECT todos.codigo, todos.nombre, todos.categoria, todos.cantidad, todos.actual,
       todos.cantidad - todos.actual AS diferencia, todos.costo,
       round((todos.cantidad - todos.actual) * todos.costo, 2) AS costo_diferencia,
       CASE WHEN todos.cantidad - todos.actual < 0 THEN 'Negativo' ELSE 'Positivo' END AS grupo
FROM todos {3}
ORDER BY grupo DESC, todos.codigo
