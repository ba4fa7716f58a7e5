-- The headings of report {0} in their order.
SELECT id, orden, nombre, operacion, tipo_monto, ocultar_cuentas, mostrar_sin_movimiento
FROM conta.reportes_titulos
WHERE reporte = {0}
ORDER BY orden, id
