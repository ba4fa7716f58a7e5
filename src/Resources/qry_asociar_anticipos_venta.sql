-- Applies the listed advance receipts (the ids after the sale id) to the sale.
UPDATE recibos_caja SET venta = {0} WHERE es_anticipo AND id IN ({1})
