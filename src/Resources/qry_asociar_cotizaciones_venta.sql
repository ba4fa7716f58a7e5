-- Links the listed quotations (the ids after the sale id) to the sale.
UPDATE cotizaciones SET venta = {0} WHERE id IN ({1})
