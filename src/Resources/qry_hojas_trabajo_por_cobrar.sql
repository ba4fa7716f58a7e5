SELECT hojas.id, hojas.fecha_emision AS fecha, hojas.numero,
       nombre_cliente(ce.nombres, ce.apellidos, NULL) AS encargado, hojas.descripcion, hojas.horas, ps.nombre AS servicio
FROM hojas_trabajo hojas
     LEFT JOIN (encargados_servicios e JOIN contactos ce ON e.contacto = ce.id) ON hojas.encargado = e.id
     LEFT JOIN (categorias_servicios cs JOIN productos ps ON cs.servicio = ps.id) ON hojas.servicio = cs.id
WHERE hojas.cliente = {0} AND hojas.cobrada AND hojas.venta IS NULL
  AND NOT EXISTS (SELECT 1 FROM lineas_ventas lv WHERE lv.hoja_trabajo = hojas.id)
ORDER BY hojas.fecha_emision, hojas.numero
