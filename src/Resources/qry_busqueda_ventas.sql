-- Sales whose series and number, NIT, name or client contain the text given (already quoted
-- for SQL), newest first.
SELECT v.id, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero, v.fecha_emision AS emitida, v.nit, v.nombre,
       nombre_cliente(c.nombres, c.apellidos, c.empresa) AS cliente,
       (SELECT string_agg(p.codigo, ', ' ORDER BY p.codigo) FROM lineas_ventas_proyectos vp JOIN proyectos p ON p.id = vp.proyecto WHERE vp.venta = v.id) AS proyectos,
       CASE WHEN v.es_dolarizada THEN v.monto_dolares ELSE v.monto END AS total, coalesce(v.anulado, false) AS anulado
FROM   ventas v LEFT JOIN contactos c ON c.id = v.cliente
WHERE  coalesce(v.serie, '') || '-' || coalesce(v.numero, '') ILIKE '%{0}%'
   OR  coalesce(v.nit, '') ILIKE '%{0}%' OR coalesce(v.nombre, '') ILIKE '%{0}%'
   OR  coalesce(nombre_cliente(c.nombres, c.apellidos, c.empresa), '') ILIKE '%{0}%'
ORDER BY v.fecha_emision DESC, v.id DESC
LIMIT 500
