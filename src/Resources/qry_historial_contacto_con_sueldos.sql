SELECT id, fecha, tipo, numero, descripcion, monto, saldo, anulado
FROM historial_contacto({0}, {1}, {2}, TRUE)
ORDER BY fecha, tipo, numero
