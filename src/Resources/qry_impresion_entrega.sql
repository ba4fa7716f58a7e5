-- The lines of a delivery as printed, with the supplies of composite products.
SELECT l.cantidad, p.codigo, p.nombre,
       (SELECT string_agg(round(i.cantidad, 2) || ' ' || pi.nombre, ', ' ORDER BY pi.nombre)
        FROM insumos_lineas_entregas_ventas i JOIN productos pi ON pi.id = i.insumo WHERE i.linea = l.id) AS insumos
FROM   lineas_entregas_ventas l JOIN productos p ON p.id = l.producto
WHERE  l.entrega = {0}
ORDER BY l.id
