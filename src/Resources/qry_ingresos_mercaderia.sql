-- Goods received on purchases between two dates.
SELECT * FROM (
    SELECT co.fecha_emision AS fecha, co.numero, COALESCE(co.nombre, '') AS proveedor, p.codigo, p.nombre, p.categoria,
           l.cantidad, round(l.monto / (1 + COALESCE(co.iva, 0)), 2) AS total
    FROM lineas_compras l JOIN compras co ON co.id = l.compra JOIN productos p ON p.id = l.producto
    WHERE co.es_compra AND NOT COALESCE(co.anulado, false) AND co.fecha_emision >= {0} AND co.fecha_emision <= {1}
) x
WHERE TRUE {2}
ORDER BY x.fecha, x.numero, x.codigo
