-- As qry_ventas_por_factura, costing each product at its last purchase before the sale.
SELECT v.id, v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.nit, v.nombre, v.monto AS total,
       coalesce(sum(l.cantidad * costo_ultima_compra(l.producto, v.fecha_emision)), 0) AS costo,
       v.monto - coalesce(sum(l.cantidad * costo_ultima_compra(l.producto, v.fecha_emision)), 0) AS margen,
       v.tipo_documento || ',' || v.id AS hyperlink
FROM   ventas v LEFT JOIN lineas_ventas l ON l.venta = v.id AND l.producto IS NOT NULL
WHERE  v.fecha_emision BETWEEN {0} AND {1} AND NOT coalesce(v.anulado, false)
GROUP BY v.id
ORDER BY v.fecha_emision, v.serie, v.numero
