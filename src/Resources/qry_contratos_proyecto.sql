SELECT c.id, c.numero, c.fecha_emision, c.descripcion, c.monto, c.monto_descontado, c.iva, c.descuento_aplicado, c.venta,
       concat_ws('-', nullif(v.serie, ''), v.numero) AS venta_numero
FROM contratos c LEFT JOIN ventas v ON c.venta = v.id
WHERE c.proyecto = {0}
ORDER BY c.fecha_emision, c.numero
