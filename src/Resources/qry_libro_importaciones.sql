-- The VAT book of imports.
SELECT id, nombre FROM libros_iva WHERE id = 5
