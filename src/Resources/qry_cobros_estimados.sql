-- Sales with a balance, by the date their collection is expected (up to the date given).
SELECT coalesce(v.cobro_estimado, v.fecha_emision + coalesce(v.vence, 0)) AS cobro_estimado, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero,
       v.fecha_emision AS fecha, v.nombre, v.monto AS total, sum(x.total) AS saldo,
       v.tipo_documento || ',' || v.id AS hyperlink
FROM   ventas v JOIN cuentas_por_cobrar x ON x.venta = v.id
WHERE  coalesce(v.cobro_estimado, v.fecha_emision + coalesce(v.vence, 0)) <= {0}
GROUP BY v.id
HAVING sum(x.total) > 0
ORDER BY 1, v.numero
