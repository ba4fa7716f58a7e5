-- The expenses associated with purchase {0} (also the "Datos2" source of its print).
SELECT a.id, a.gasto, COALESCE(g.serie || '-', '') || COALESCE(g.numero, '') AS numero,
       g.fecha_emision AS fecha, g.nit, g.nombre, g.concepto, a.monto
FROM compras_gastos_asociados a
     JOIN compras g ON g.id = a.gasto
WHERE a.compra = {0}
ORDER BY g.fecha_emision, a.id
