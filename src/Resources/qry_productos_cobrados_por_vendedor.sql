SELECT vendedores.id, vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS vendedor,
       productos.codigo, COALESCE(productos.nombre, lv.descripcion) AS producto,
       sum(lv.cantidad) AS cantidad, sum(round(lv.cantidad * lv.monto - COALESCE(lv.descuento, 0), 2)) AS monto
FROM (SELECT DISTINCT b.venta FROM comisiones_base({0}, {1}, FALSE) b) cobradas
     JOIN ventas ON cobradas.venta = ventas.id
     JOIN vendedores ON ventas.vendedor = vendedores.id
     JOIN lineas_ventas lv ON lv.venta = ventas.id
     LEFT JOIN productos ON lv.producto = productos.id
WHERE TRUE {2}
GROUP BY vendedores.id, vendedores.nombres, vendedores.apellidos, productos.codigo, COALESCE(productos.nombre, lv.descripcion)
ORDER BY vendedor, productos.codigo
