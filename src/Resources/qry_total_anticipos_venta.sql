-- The advances (cash receipts marked es_anticipo) applied to a sale, in quetzales.
SELECT coalesce(sum(coalesce(monto, 0)), 0) FROM recibos_caja WHERE venta = {0} AND es_anticipo
