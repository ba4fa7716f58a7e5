-- Frees a quotation from the sale it was linked to.
UPDATE cotizaciones SET venta = NULL WHERE id = {0}
