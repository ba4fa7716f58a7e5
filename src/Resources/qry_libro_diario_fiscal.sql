-- Journal from {0} to {1} (scenario {2}).
SELECT * FROM conta.libro_diario({0}, {1}, true, {2})
