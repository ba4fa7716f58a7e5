SELECT r.id, r.numero, r.emision AS fecha, r.monto, p.codigo || ' ' || COALESCE(p.descripcion, '') AS proyecto
FROM recibos_caja r
     LEFT JOIN proyectos p ON r.proyecto = p.id
WHERE r.cliente = {0} AND r.es_anticipo AND r.venta IS NULL
ORDER BY r.emision, r.numero
