-- A sale's lines in quetzales (the sale id is the value given): the grid of EditarLineasVenta and
-- the copy made by Venta.crear_siguiente read these columns by name.
SELECT l.id, l.cantidad, coalesce(p.codigo, '') AS producto,
       coalesce(nullif(l.descripcion, ''), p.nombre, '') AS nombre,
       coalesce(l.monto, 0) AS precio, coalesce(l.descuento, 0) AS descuento,
       round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2) AS subtotal,
       coalesce(l.producto, 0) AS id_producto, l.salida_bodega, l.hoja_trabajo,
       coalesce(l.monto, 0) AS monto, coalesce(l.monto_dolares, 0) AS monto_dolares,
       coalesce(l.descuento_dolares, 0) AS descuento_dolares
FROM   lineas_ventas l LEFT JOIN productos p ON p.id = l.producto
WHERE  l.venta = {0}
ORDER BY l.id
