SELECT p.codigo AS codigo_proyecto, p.descripcion AS proyecto, t.fecha_emision AS fecha,
       td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
       descripcion_transaccion(t.nombre, t.concepto) AS descripcion,
       tp.monto * sign(td.saldo) AS monto
FROM fondos_bancos_lineas l
     JOIN transacciones t ON l.transaccion = t.id
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN transacciones_proyectos tp ON tp.transaccion = t.id
     JOIN proyectos p ON tp.proyecto = p.id
WHERE t.fecha_emision <= {0} AND l.fondo_bancos = {1} AND NOT t.anulado
ORDER BY p.codigo, t.fecha_emision, t.numero
