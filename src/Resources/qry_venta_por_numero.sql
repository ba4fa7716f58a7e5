-- The id of the sale with this series and number.
SELECT id FROM ventas WHERE serie = {0} AND numero = {1} ORDER BY id LIMIT 1
