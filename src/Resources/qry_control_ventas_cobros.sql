-- Sales between two dates with what has been collected and what remains.
SELECT v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nombre, v.monto AS total,
       v.monto - coalesce(sum(x.total), 0) AS cobrado, coalesce(sum(x.total), 0) AS saldo,
       v.tipo_documento || ',' || v.id AS hyperlink
FROM   ventas v LEFT JOIN cuentas_por_cobrar x ON x.venta = v.id
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY v.id
ORDER BY v.fecha_emision, v.numero
