SELECT id, fecha, tipo, numero, descripcion, monto, saldo, anulado
FROM historial_contacto({0}, {1}, {2}, FALSE)
ORDER BY fecha, tipo, numero
