SELECT l.id, l.nota_venta, concat_ws('-', nullif(v.serie, ''), v.numero) AS numero_venta, v.fecha_emision, v.nombre, l.monto
FROM lineas_notas_ventas l
     LEFT JOIN ventas v ON l.venta = v.id
WHERE l.nota_venta = {0}
ORDER BY l.id
