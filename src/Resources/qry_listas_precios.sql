SELECT listas_precios.id, listas_precios.nombre, listas_precios.porcentaje, listas_precios.redondear,
       listas_precios_redondeo.nombre AS nombre_redondeo, listas_precios.mostrar_como_descuento
FROM listas_precios LEFT JOIN listas_precios_redondeo ON listas_precios_redondeo.id = listas_precios.redondear
ORDER BY listas_precios.id
