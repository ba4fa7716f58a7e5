SELECT id, tipo, nit, nombre, nombre_factura, nombre_vendedor, segmento, descripcion
FROM lista_contactos
ORDER BY nombre
