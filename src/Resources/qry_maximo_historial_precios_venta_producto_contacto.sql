SELECT contacto FROM (SELECT * FROM (
-- Sale prices of a product (arg0) from arg1 to arg2.
SELECT v.id, v.numero, COALESCE(v.nombre, trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, ''))) AS contacto, v.fecha_emision AS fecha,
       l.cantidad, l.monto AS precio, l.descuento, round(l.cantidad * l.monto - l.descuento, 2) AS total,
       round(l.cantidad * COALESCE((SELECT cp.costo_promedio FROM costo_promedio cp WHERE cp.producto = l.producto AND cp.fecha <= v.fecha_emision
                                     ORDER BY cp.fecha DESC, cp.numero DESC, cp.ingresos DESC LIMIT 1), 0), 2) AS costo_venta,
       COALESCE(v.anulado, false) AS anulado
FROM lineas_ventas l JOIN ventas v ON v.id = l.venta LEFT JOIN contactos c ON c.id = v.cliente
WHERE l.producto = {0} AND v.fecha_emision >= {1} AND v.fecha_emision <= {2}
) h WHERE NOT h.anulado) x ORDER BY precio DESC, fecha DESC LIMIT 1
