SELECT f.codigo AS codigo_fondo, f.nombre AS fondo, t.fecha_emision AS fecha,
       td.abreviatura || ' ' || coalesce(t.numero, '') AS documento, descripcion_transaccion(t.nombre, t.concepto) AS descripcion,
       tp.monto * sign(td.saldo) AS monto
FROM transacciones_proyectos tp
     JOIN transacciones t ON tp.transaccion = t.id
     JOIN tipos_documento td ON t.tipo_documento = td.id
     JOIN fondos_bancos_lineas l ON l.transaccion = t.id
     JOIN fondos_bancos f ON l.fondo_bancos = f.id
WHERE t.fecha_emision <= {0} AND tp.proyecto = {1} AND NOT t.anulado
ORDER BY f.codigo, t.fecha_emision, t.numero
