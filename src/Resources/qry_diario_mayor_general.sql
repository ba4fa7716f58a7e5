-- General ledger summary: the balance from {0} to the day before {1}, then the movement from {2}
-- to {3}, by account; {4} is the scenario (unquoted text).
SELECT * FROM mayor_general({2}, {3}, false, '{4}')
