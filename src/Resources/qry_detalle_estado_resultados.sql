-- The accounts under header line {0}.
SELECT d.id, d.cuenta_contable, c.codigo, c.nombre, d.inventario
FROM detalle_estado_resultados d
     JOIN cuentas_contables c ON c.id = d.cuenta_contable
WHERE d.item_reporte = {0}
ORDER BY c.codigo
