-- The last sales of a product, for the search window.
SELECT COALESCE(v.nombre, trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, ''))) || ' (' || to_char(v.fecha_emision, 'DD/MM/YYYY') || ', ' || COALESCE(v.numero, '') || ')' AS descripcion,
       l.cantidad, l.monto, round(l.cantidad * l.monto - l.descuento, 2) AS neto
FROM lineas_ventas l JOIN ventas v ON v.id = l.venta LEFT JOIN contactos c ON c.id = v.cliente
WHERE l.producto = {0} AND NOT COALESCE(v.anulado, false)
ORDER BY v.fecha_emision DESC, v.id DESC
LIMIT 20
