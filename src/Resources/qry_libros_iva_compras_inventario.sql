-- The VAT books an inventory purchase can go to.
SELECT id, nombre FROM libros_iva WHERE id IN (3, 5, 6) ORDER BY id
