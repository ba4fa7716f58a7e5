-- The exits charged to a customer that still have lines not billed on a sale.
SELECT s.id, s.numero, s.fecha_emision AS fecha, b.nombre AS bodega, s.descripcion
FROM salidas_bodega s JOIN bodegas b ON b.id = s.bodega
WHERE s.contacto = {0} AND s.cobrada
  AND EXISTS (SELECT 1 FROM lineas_salida_bodega l WHERE l.salida_bodega = s.id
              AND l.cantidad > COALESCE((SELECT SUM(lv.cantidad) FROM lineas_ventas lv WHERE lv.salida_bodega = s.id AND lv.producto = l.producto), 0))
ORDER BY s.fecha_emision, s.numero
