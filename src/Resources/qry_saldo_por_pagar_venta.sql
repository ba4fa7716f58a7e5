-- What remains to be paid on a sale up to a date (the date, then the sale id): its amount less
-- the receipts, advances, credit notes and payments at the desk recorded up to that date.
SELECT coalesce(sum(total), 0) FROM cuentas_por_cobrar WHERE fecha <= {0} AND venta = {1}
