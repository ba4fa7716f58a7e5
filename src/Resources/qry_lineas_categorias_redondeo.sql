-- The exceptions of a category in the price lists.
SELECT lpc.id, lp.nombre, r.nombre AS redondeo, lpc.porcentaje, lpc.lista_precios AS id_lista, lpc.redondeo AS id_redondeo
FROM listas_precios_categorias lpc
     JOIN listas_precios lp ON lp.id = lpc.lista_precios
     LEFT JOIN listas_precios_redondeo r ON r.id = lpc.redondeo
WHERE lpc.categoria = {0}
ORDER BY lp.nombre
