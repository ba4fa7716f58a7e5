SELECT l.transaccion AS id_transaccion, f.codigo, f.nombre, l.monto, l.monto_dolares, l.observaciones
FROM fondos_bancos_lineas l
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
WHERE l.transaccion IN {0}
ORDER BY l.transaccion, f.codigo
