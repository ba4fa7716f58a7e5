-- Journal from {0} to {1} with each line's document; {2} narrows the document types (e.g.
-- " AND documentos.tipo_documento IN (10) ") or is empty; {3} the scenario.
SELECT documentos.fecha, documentos.tipo_documento, documentos.tabla, documentos.serie, documentos.numero,
       documentos.nombre, documentos.concepto, c.codigo, c.nombre AS cuenta, m.descripcion, m.debe, m.haber
FROM conta.movimientos({0}, {1}, true, {3}) m
     JOIN documentos ON documentos.id = m.padre AND documentos.tabla = m.tabla
     JOIN cuentas_contables c ON c.id = m.cuenta_contable
WHERE true {2}
ORDER BY documentos.fecha, documentos.tipo_documento, documentos.numero, m.padre, m.haber <> 0, m.id
