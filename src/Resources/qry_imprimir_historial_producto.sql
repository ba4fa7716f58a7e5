-- Printable history of a product (arg0) from arg1 to arg2; arg3 = warehouse condition.
-- Columns by position: documento, tipo, fecha, ingreso, egreso, producto, numero, bodega, nombre_bodega.
SELECT e.tipo || ' ' || COALESCE(e.numero, '') AS documento, e.tipo, e.fecha,
       CASE WHEN e.cantidad > 0 THEN e.cantidad END AS ingreso,
       CASE WHEN e.cantidad < 0 THEN -e.cantidad END AS egreso,
       e.producto, e.numero, e.bodega, b.nombre AS nombre_bodega
FROM existencias_bodega e JOIN bodegas b ON b.id = e.bodega
WHERE e.producto = {0} AND e.fecha >= {1} AND e.fecha <= {2} {3}
ORDER BY e.fecha, e.numero
