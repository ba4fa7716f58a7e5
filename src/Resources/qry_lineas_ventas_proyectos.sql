-- How a sale is split among projects (RepartirEnProyectos).
SELECT vp.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL) AS cliente, vp.monto,
       CASE WHEN coalesce(CASE WHEN v.es_dolarizada THEN v.monto_dolares ELSE v.monto END, 0) > 0
            THEN vp.monto / CASE WHEN v.es_dolarizada THEN v.monto_dolares ELSE v.monto END ELSE 0 END AS porcentaje,
       vp.proyecto
FROM   lineas_ventas_proyectos vp
       JOIN ventas v ON vp.venta = v.id
       JOIN proyectos p ON vp.proyecto = p.id
       LEFT JOIN contactos c ON p.cliente = c.id
WHERE  vp.venta = {0}
ORDER BY p.codigo, vp.id
