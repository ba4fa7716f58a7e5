SELECT l.id, f.codigo, f.nombre, nombre_cliente(c.nombres, c.apellidos, NULL) AS contacto,
       l.monto, CASE WHEN t.monto > 0 THEN l.monto / t.monto ELSE 0 END AS porcentaje,
       l.monto_dolares, CASE WHEN t.monto > 0 THEN l.monto_dolares / t.monto ELSE 0 END AS porcentaje_dolares,
       l.fondo_bancos, l.observaciones
FROM fondos_bancos_lineas l
     JOIN transacciones t ON l.transaccion = t.id
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
     LEFT JOIN contactos c ON f.contacto = c.id
WHERE l.transaccion = {0}
ORDER BY f.codigo, l.id
