-- The cash receipts issued between two dates, with their payments by method.
SELECT r.id, r.numero, r.emision AS fecha, nombre_cliente(c.nombres, c.apellidos, c.empresa) AS cliente,
       p.codigo AS proyecto, r.monto, r.descuento, r.pago_efectivo AS efectivo, r.pago_tarjeta AS tarjeta,
       r.pago_cheque AS cheques, r.pago_dolares AS dolares, r.es_anticipo AS anticipo, r.usuario
FROM   recibos_caja r LEFT JOIN contactos c ON c.id = r.cliente LEFT JOIN proyectos p ON p.id = r.proyecto
WHERE  r.emision BETWEEN {0} AND {1}
ORDER BY r.emision, r.numero
