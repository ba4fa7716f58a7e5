SELECT ventas.fecha_emision AS fecha, vendedores.id,
       vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS vendedor,
       count(*) AS ventas, sum(ventas.monto) AS total
FROM ventas
     JOIN vendedores ON ventas.vendedor = vendedores.id
WHERE NOT COALESCE(ventas.anulado, false) AND ventas.fecha_emision BETWEEN {0} AND {1} {2}
GROUP BY ventas.fecha_emision, vendedores.id, vendedores.nombres, vendedores.apellidos
ORDER BY ventas.fecha_emision, vendedor
