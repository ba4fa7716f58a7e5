-- The exceptions of a product in the price lists.
SELECT lpp.id, lp.nombre AS lista, r.nombre AS nombre_redondeo, lpp.porcentaje, lpp.precio, lpp.precio_dolares,
       lpp.lista_precios AS id_lista, lpp.redondeo
FROM listas_precios_productos lpp
     JOIN listas_precios lp ON lp.id = lpp.lista_precios
     LEFT JOIN listas_precios_redondeo r ON r.id = lpp.redondeo
WHERE lpp.producto = {0}
ORDER BY lp.nombre
