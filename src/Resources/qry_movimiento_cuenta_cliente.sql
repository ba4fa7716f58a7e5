SELECT v.id, 'Venta'::text AS tipo, v.cliente,
       COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura, v.nombre) AS nombre,
       v.fecha_emision AS fecha, concat_ws(' ', v.serie, v.numero) AS numero, v.monto AS total,
       CASE WHEN v.fecha_emision < {1} THEN saldo_venta(v.id, {1}::date - 1) ELSE 0 END AS saldo_anterior,
       COALESCE((SELECT sum(a.monto) FROM abonos_venta(v.id, {2}) a WHERE a.fecha >= {1}), 0) AS abonado,
       saldo_venta(v.id, {2}) AS saldo
FROM ventas v
     LEFT JOIN contactos c ON v.cliente = c.id
WHERE v.cliente IN ({0}) AND NOT COALESCE(v.anulado, false) AND v.fecha_emision <= {2}
  AND (v.fecha_emision >= {1} OR EXISTS (SELECT 1 FROM abonos_venta(v.id, {2}) a WHERE a.fecha >= {1}))
ORDER BY nombre, v.fecha_emision, numero
