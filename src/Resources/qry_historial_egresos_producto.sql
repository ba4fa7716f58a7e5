-- Issues of a product (arg0) from arg1 to arg2; arg3 = warehouse condition (AND bodega = ...).
SELECT e.fecha, e.tipo, e.numero, e.documento, e.bodega, b.nombre AS nombre_bodega, -e.cantidad AS cantidad
FROM existencias_bodega e JOIN bodegas b ON b.id = e.bodega
WHERE e.producto = {0} AND e.fecha >= {1} AND e.fecha <= {2} AND e.cantidad < 0 {3}
ORDER BY e.fecha, e.numero
