-- The work sheets linked to a quotation (EditarHojasCotizacion).
SELECT h.id, h.numero, h.fecha_emision AS fecha, nombre_cliente(c.nombres, c.apellidos, c.empresa) AS encargado, h.descripcion
FROM   hojas_trabajo h LEFT JOIN encargados_servicios e ON e.id = h.encargado LEFT JOIN contactos c ON c.id = e.contacto
WHERE  h.cotizacion = {0}
ORDER BY h.fecha_emision, h.numero
