SELECT id_doc AS id, fecha, numero, nombre, por_asociar AS total, usuario, tipo_busqueda AS tipo_documento
FROM documentos_transacciones
WHERE saldo > 0 AND NOT anulado AND por_asociar > 0 AND fecha <= {0}
ORDER BY fecha, numero
