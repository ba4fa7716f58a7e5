-- Puts the sum of purchase order {0}'s lines in its monto and monto_dolares.
UPDATE ordenes_compra o SET monto = t.monto, monto_dolares = t.monto_dolares
FROM (SELECT COALESCE(SUM(monto), 0) AS monto, COALESCE(SUM(monto_dolares), 0) AS monto_dolares
      FROM lineas_ordenes_compra WHERE orden_compra = {0}) t
WHERE o.id = {0}
