-- The sales VAT books.
SELECT id, nombre FROM libros_iva WHERE tipo = 'ventas' ORDER BY id
