-- The purchase VAT books an expense can go to.
SELECT id, nombre FROM libros_iva WHERE tipo = 'compras' OR id = 0 ORDER BY id
