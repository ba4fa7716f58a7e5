-- The sales between two dates (DetalleVentas) with their balance.
SELECT v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, coalesce(nombre_cliente(c.nombres, c.apellidos, c.empresa), v.nombre) AS cliente,
       v.monto AS total, coalesce((SELECT sum(x.total) FROM cuentas_por_cobrar x WHERE x.venta = v.id), 0) AS saldo
FROM   ventas v LEFT JOIN contactos c ON c.id = v.cliente
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
ORDER BY v.fecha_emision, v.numero
