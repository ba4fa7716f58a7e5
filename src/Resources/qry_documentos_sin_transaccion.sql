SELECT tipo_linea AS tipo, fecha, numero, nombre, total, asociado, por_asociar, id_doc AS id
FROM documentos_transacciones
WHERE fecha BETWEEN {0} AND {1} AND NOT anulado AND por_asociar <> 0
ORDER BY tipo_linea, fecha, numero
