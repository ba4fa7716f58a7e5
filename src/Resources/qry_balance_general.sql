SELECT * FROM balance_general({0}, {1}, {2}, {3}, {4})
