SELECT coalesce(c.id, t.categoria) AS id, coalesce(c.tipo, CASE WHEN td.saldo > 0 THEN 'ingresos' ELSE 'egresos' END) AS tipo,
       coalesce(c.nombre, 'NO ASIGNADA') AS nombre, m.abreviatura AS moneda,
       sum(t.monto) AS total,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0}) AS saldo1,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 1) AS saldo2,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 2) AS saldo3,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 3) AS saldo4,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 4) AS saldo5,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 5) AS saldo6,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 6) AS saldo7,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 7) AS saldo8,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 8) AS saldo9,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 9) AS saldo10,
       sum(t.monto) FILTER (WHERE extract(year FROM t.fecha_emision) = {0} - 10) AS saldo11
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN monedas m ON cb.moneda = m.id
     LEFT JOIN categorias_transacciones c ON t.categoria = c.id
WHERE NOT t.anulado AND extract(year FROM t.fecha_emision) BETWEEN {0} - 10 AND {0}
GROUP BY 1, 2, 3, 4
ORDER BY 2 DESC, 3, 4
