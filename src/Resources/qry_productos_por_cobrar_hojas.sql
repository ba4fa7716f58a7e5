SELECT cs.servicio AS producto, coalesce(h.horas, 0) AS cantidad
FROM hojas_trabajo h
     JOIN categorias_servicios cs ON h.servicio = cs.id
WHERE h.id = {0}
  AND NOT EXISTS (SELECT 1 FROM lineas_ventas lv WHERE lv.hoja_trabajo = h.id AND lv.producto = cs.servicio)
