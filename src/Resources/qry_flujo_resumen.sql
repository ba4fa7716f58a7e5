SELECT coalesce(c.tipo, CASE WHEN td.saldo > 0 THEN 'ingresos' ELSE 'egresos' END) AS tipo,
       coalesce(c.nombre, 'NO ASIGNADA') AS categoria, count(*) AS documentos, sum(t.monto) AS total
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     LEFT JOIN categorias_transacciones c ON t.categoria = c.id
WHERE t.cuenta_bancaria = {0} AND t.fecha_emision BETWEEN {1} AND {2} AND NOT t.anulado
GROUP BY 1, 2
ORDER BY 1 DESC, 2
