-- The VAT books a special invoice can go to.
SELECT id, nombre FROM libros_iva WHERE id IN (3, 4) ORDER BY id
