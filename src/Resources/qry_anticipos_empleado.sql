SELECT a.id, concat_ws(' ', a.serie, a.numero) AS numero, a.fecha_emision AS fecha, a.monto, a.descripcion
FROM boletas_sueldos_anticipos a
WHERE a.empleado = {0} AND a.boleta_sueldo IS NULL
ORDER BY a.fecha_emision, a.numero
