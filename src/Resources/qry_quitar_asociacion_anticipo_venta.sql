-- Frees an advance receipt from the sale it was applied to.
UPDATE recibos_caja SET venta = NULL WHERE id = {0}
