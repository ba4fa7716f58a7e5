-- Lines of salary slip {0}, by subtotal and group.
SELECT l.id, l.grupo, l.descripcion, l.percepciones, l.deducciones, l.retenciones, l.gastos, g.subtotal
FROM lineas_boletas_sueldos l
     LEFT JOIN grupos_lineas_boletas_sueldos g ON g.grupo = l.grupo
WHERE l.boleta_sueldo = {0}
ORDER BY CASE g.subtotal WHEN 'percepciones' THEN 1 WHEN 'deducciones' THEN 2 WHEN 'retenciones' THEN 3 ELSE 4 END,
         g.orden, l.id
