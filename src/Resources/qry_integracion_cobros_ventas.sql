-- Summary of the sales between two dates by client (ResumenVentas).
SELECT coalesce(nombre_cliente(c.nombres, c.apellidos, c.empresa), v.nombre) AS cliente, count(*) AS ventas,
       sum(v.monto) AS total
FROM   ventas v LEFT JOIN contactos c ON c.id = v.cliente
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY 1
ORDER BY 1
