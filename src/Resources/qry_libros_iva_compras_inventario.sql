-- The VAT books an inventory purchase can go to: every purchase book (EditarCompra handles book
-- 7, and suggests the book a NIT last used, which may be any of them).
SELECT id, nombre FROM libros_iva WHERE tipo = 'compras' ORDER BY id
