-- The header lines of the income-statement structure in their order.
SELECT id, orden, titulo, operacion, costo_de_ventas
FROM estructura_estado_resultados
ORDER BY orden, id
