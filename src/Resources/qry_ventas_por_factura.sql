-- Sales issued between two dates, one row per sale, with its cost at average cost and the
-- resulting margin.
SELECT v.id, v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nit, v.nombre, v.monto AS total,
       coalesce(sum(l.cantidad * calcular_costo_promedio(l.producto, v.fecha_emision)), 0) AS costo,
       v.monto - coalesce(sum(l.cantidad * calcular_costo_promedio(l.producto, v.fecha_emision)), 0) AS margen,
       v.tipo_documento || ',' || v.id AS hyperlink
FROM   ventas v LEFT JOIN lineas_ventas l ON l.venta = v.id AND l.producto IS NOT NULL
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY v.id
ORDER BY v.fecha_emision, v.serie, v.numero
