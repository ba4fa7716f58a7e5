-- The day's documents of the cash desk (the date given): sales, cash receipts, cash entries and
-- withdrawals, with what each brought in by payment method. Caja binds the columns by name.
SELECT v.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nombre,
       coalesce(v.monto, 0) AS total,
       coalesce(v.pago_efectivo, 0) AS efectivo, coalesce(v.pago_dolares, 0) AS dolares,
       coalesce(v.pago_tarjeta, 0) AS tarjeta, coalesce(v.pago_cheque, 0) AS cheques,
       'venta' AS tipo, coalesce(v.impresa, false) AS impresa, v.usuario,
       coalesce(v.anulado, false) AS anulado, coalesce(s.es_electronica, false) AS es_electronica,
       coalesce(v.es_dolarizada, false) AS es_dolarizada
FROM   ventas v LEFT JOIN series s ON s.id = v.serie_id
WHERE  v.fecha_emision = {0}
UNION ALL
SELECT r.id, r.numero,
       coalesce(nullif(trim(coalesce(c.nombres, '') || ' ' || coalesce(c.apellidos, '')), ''), c.empresa, p.codigo || ' ' || coalesce(p.descripcion, '')),
       coalesce(r.monto, 0),
       coalesce(r.pago_efectivo, 0), coalesce(r.pago_dolares, 0),
       coalesce(r.pago_tarjeta, 0), coalesce(r.pago_cheque, 0),
       'recibo', coalesce(r.impresa, false), r.usuario, false, false, false
FROM   recibos_caja r LEFT JOIN contactos c ON c.id = r.cliente LEFT JOIN proyectos p ON p.id = r.proyecto
WHERE  r.emision = {0}
UNION ALL
SELECT i.id, i.numero, i.descripcion, i.monto, i.monto, 0, 0, 0, 'ingreso', false, i.usuario, false, false, false
FROM   ingresos_caja i
WHERE  i.fecha = {0}
UNION ALL
SELECT s.id, s.numero, s.descripcion, s.monto, s.monto, 0, 0, 0, 'salida', false, s.usuario, false, false, false
FROM   salidas_caja s
WHERE  s.fecha = {0}
