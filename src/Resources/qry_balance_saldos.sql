SELECT * FROM balance_saldos({0}, false, {1})
