-- Customers of each category between two dates.
SELECT categoria, (SELECT trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, '')) FROM contactos c WHERE c.id = productos_por_venta.cliente) AS cliente, SUM(cantidad) AS cantidad, SUM(total) AS total,
       coalesce(productos_por_venta.cliente, 0)::text AS hyperlink FROM (
    SELECT v.id AS venta, v.numero, v.fecha_emision AS fecha, v.bodega, v.vendedor, v.cliente,
           p.id AS producto, p.codigo, p.nombre, p.categoria, cg.grupo,
           l.cantidad, round(l.cantidad * l.monto - l.descuento, 2) AS total,
           round(l.cantidad * COALESCE((SELECT c.costo_promedio FROM costo_promedio c WHERE c.producto = l.producto AND c.fecha <= v.fecha_emision ORDER BY c.fecha DESC, c.numero DESC, c.ingresos DESC LIMIT 1), 0), 2) AS costo
    FROM lineas_ventas l JOIN ventas v ON v.id = l.venta JOIN productos p ON p.id = l.producto
         JOIN categorias cg ON cg.id = p.categoria
    WHERE NOT COALESCE(v.anulado, false) AND v.fecha_emision >= {0} AND v.fecha_emision <= {1}
) productos_por_venta
WHERE TRUE {2}
GROUP BY categoria, cliente
ORDER BY categoria, cliente
