SELECT vendedores.id, vendedores.nombres || COALESCE(' ' || NULLIF(vendedores.apellidos, ''), '') AS vendedor,
       b.venta, b.fecha, b.numero,
       COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura) AS cliente,
       b.total, b.base, vendedores.comision AS porcentaje, round(b.base * vendedores.comision, 2) AS comision
FROM comisiones_base({0}, {1}, TRUE) b
     JOIN vendedores ON b.vendedor = vendedores.id
     LEFT JOIN contactos c ON b.cliente = c.id
{2}
ORDER BY vendedor, b.fecha, b.numero
