SELECT * FROM balance_saldos({0}, true, {1})
