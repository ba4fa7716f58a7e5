SELECT f.id, f.codigo, f.nombre, nombre_cliente(c.nombres, c.apellidos, NULL) AS contacto, m.abreviatura AS moneda,
       f.codigo || ' - ' || coalesce(f.nombre, '') AS label,
       coalesce(CASE WHEN f.moneda = 2 THEN s.ingresos_dolares ELSE s.ingresos END, 0) AS ingresos,
       coalesce(CASE WHEN f.moneda = 2 THEN s.egresos_dolares ELSE s.egresos END, 0) AS egresos,
       coalesce(CASE WHEN f.moneda = 2 THEN s.saldo_dolares ELSE s.saldo END, 0) AS saldo
FROM fondos_bancos f
     JOIN monedas m ON f.moneda = m.id
     LEFT JOIN contactos c ON f.contacto = c.id
     LEFT JOIN movimiento_fondos_bancos('-infinity'::date, @p0::date) s ON s.fondo_bancos = f.id
WHERE (f.fecha_fin IS NULL) = {0}
ORDER BY f.codigo
