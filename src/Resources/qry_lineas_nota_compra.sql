-- The purchases supplier note {0} refers to, with the amount of each.
SELECT l.id, COALESCE(c.serie || '-', '') || COALESCE(c.numero, '') AS numero, c.fecha_emision AS fecha,
       c.monto AS total_compra, l.monto, l.nota_compra, l.compra
FROM lineas_notas_compras l
     JOIN compras c ON c.id = l.compra
WHERE l.nota_compra = {0}
ORDER BY l.id
