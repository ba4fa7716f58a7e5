SELECT m.municipio || ', ' || m.departamento AS municipio, c.zona, cuentas.cliente, cuentas.nombre, cuentas.direccion, cuentas.telefono,
       cuentas.numero, cuentas.fecha, cuentas.vence, cuentas.dias, cuentas.total, cuentas.abonado, cuentas.saldo
FROM cuentas_por_cobrar_al({0}) cuentas
     LEFT JOIN contactos c ON cuentas.cliente = c.id
     LEFT JOIN municipios m ON c.municipio = m.id
ORDER BY m.departamento, m.municipio, c.zona, cuentas.nombre, cuentas.fecha
