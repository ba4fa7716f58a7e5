SELECT hojas.fecha_emision AS fecha, hojas.numero, nombre_cliente(cl.nombres, cl.apellidos, NULL) AS cliente, hojas.descripcion,
       hojas.horas, concat_ws('-', nullif(c.serie, ''), c.numero) AS cotizacion, c.fecha_emision AS fecha_cotizacion,
       CASE WHEN c.id IS NULL THEN 'Sin cotizar' WHEN c.fecha_anulada IS NOT NULL THEN 'Anulada'
            WHEN c.venta IS NOT NULL THEN 'Vendida' WHEN c.fecha_rechazada IS NOT NULL THEN 'Rechazada'
            WHEN c.fecha_aprobada IS NOT NULL THEN 'Aprobada' WHEN c.fecha_enviada IS NOT NULL THEN 'Enviada' ELSE 'Pendiente' END AS estado
FROM hojas_trabajo hojas
     LEFT JOIN contactos cl ON hojas.cliente = cl.id
     LEFT JOIN cotizaciones c ON hojas.cotizacion = c.id
WHERE hojas.cotizar AND hojas.fecha_emision BETWEEN {0} AND {1}
ORDER BY estado, hojas.fecha_emision, hojas.numero
