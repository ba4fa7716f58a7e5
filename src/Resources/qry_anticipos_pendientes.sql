-- Advance receipts not yet applied to a sale.
SELECT r.id, r.numero, r.emision AS fecha, nombre_cliente(c.nombres, c.apellidos, c.empresa) AS cliente,
       p.codigo AS proyecto, r.monto, r.observaciones
FROM   recibos_caja r LEFT JOIN contactos c ON c.id = r.cliente LEFT JOIN proyectos p ON p.id = r.proyecto
WHERE  r.es_anticipo AND r.venta IS NULL
ORDER BY r.emision, r.numero
