SELECT coalesce(c.id, t.categoria) AS id, coalesce(c.tipo, CASE WHEN td.saldo > 0 THEN 'ingresos' ELSE 'egresos' END) AS tipo,
       coalesce(c.nombre, 'NO ASIGNADA') AS nombre, m.abreviatura AS moneda,
       sum(t.monto) AS total,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 1) AS saldo1,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 2) AS saldo2,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 3) AS saldo3,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 4) AS saldo4,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 5) AS saldo5,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 6) AS saldo6,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 7) AS saldo7,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 8) AS saldo8,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 9) AS saldo9,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 10) AS saldo10,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 11) AS saldo11,
       sum(t.monto) FILTER (WHERE extract(month FROM t.fecha_emision) = 12) AS saldo12
FROM transacciones t
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
     JOIN monedas m ON cb.moneda = m.id
     LEFT JOIN categorias_transacciones c ON t.categoria = c.id
WHERE NOT t.anulado AND extract(year FROM t.fecha_emision) = {0}
GROUP BY 1, 2, 3, 4
ORDER BY 2 DESC, 3, 4
