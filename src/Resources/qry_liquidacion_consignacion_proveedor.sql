WITH consignados AS (
    SELECT l.producto, max(l.monto) AS costo
    FROM consignacion_lineas_recibos l JOIN consignacion_recibos r ON l.recibo = r.id
    WHERE r.contacto = {2} AND r.fecha_emision <= {1}
    GROUP BY l.producto
), vendidos AS (
    SELECT lv.producto, sum(lv.cantidad) AS cantidad, sum(round(lv.cantidad * lv.monto - COALESCE(lv.descuento, 0), 2)) AS monto
    FROM lineas_ventas lv JOIN ventas ON lv.venta = ventas.id
    WHERE NOT COALESCE(ventas.anulado, false) AND ventas.fecha_emision BETWEEN {0} AND {1} {3}
    GROUP BY lv.producto
), salidos AS (
    SELECT ls.producto, sum(ls.cantidad) AS cantidad
    FROM lineas_salida_bodega ls JOIN salidas_bodega salidas ON ls.salida_bodega = salidas.id
    WHERE salidas.fecha_emision BETWEEN {0} AND {1} {4}
    GROUP BY ls.producto
)
SELECT p.id AS producto, p.codigo, p.nombre, c.costo,
       COALESCE(v.cantidad, 0) AS vendido, COALESCE(v.monto, 0) AS monto_vendido,
       COALESCE(s.cantidad, 0) AS salidas,
       COALESCE(v.cantidad, 0) + COALESCE(s.cantidad, 0) AS cantidad,
       round((COALESCE(v.cantidad, 0) + COALESCE(s.cantidad, 0)) * c.costo, 2) AS a_liquidar
FROM consignados c
     JOIN productos p ON c.producto = p.id
     LEFT JOIN vendidos v ON v.producto = c.producto
     LEFT JOIN salidos s ON s.producto = c.producto
WHERE COALESCE(v.cantidad, 0) + COALESCE(s.cantidad, 0) <> 0
ORDER BY p.codigo
