-- The advances applied to a sale (EditarAnticiposVenta).
SELECT r.id, r.numero, r.emision AS fecha, r.monto, p.codigo AS proyecto
FROM   recibos_caja r LEFT JOIN proyectos p ON p.id = r.proyecto
WHERE  r.venta = {0} AND r.es_anticipo
ORDER BY r.emision, r.numero
