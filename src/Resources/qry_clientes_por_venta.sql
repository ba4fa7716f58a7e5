-- Sales between two dates by client, at average cost.
SELECT coalesce(nombre_cliente(c.nombres, c.apellidos, c.empresa), v.nombre) AS cliente, count(DISTINCT v.id) AS ventas,
       sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2)) AS total,
       sum(coalesce(l.cantidad, 0) * calcular_costo_promedio(l.producto, v.fecha_emision)) AS costo
FROM   ventas v JOIN lineas_ventas l ON l.venta = v.id LEFT JOIN contactos c ON c.id = v.cliente
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY 1
ORDER BY 3 DESC
