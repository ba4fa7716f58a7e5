-- Books sold most between two dates; the third and fourth arguments filter categories and warehouses.
SELECT productos.codigo, productos.nombre, productos.categoria, libros.autor,
       SUM(productos_por_venta.cantidad) AS cantidad, SUM(productos_por_venta.total) AS total
FROM (SELECT l.producto, v.bodega, l.cantidad, round(l.cantidad * l.monto - l.descuento, 2) AS total
      FROM lineas_ventas l JOIN ventas v ON v.id = l.venta
      WHERE NOT COALESCE(v.anulado, false) AND v.fecha_emision >= {0} AND v.fecha_emision <= {1}) productos_por_venta
     JOIN productos ON productos.id = productos_por_venta.producto
     JOIN productos_libros libros ON libros.producto = productos.id
WHERE TRUE {2} {3}
GROUP BY productos.codigo, productos.nombre, productos.categoria, libros.autor
ORDER BY cantidad DESC, productos.codigo
