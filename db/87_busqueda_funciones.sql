-- busqueda: the document search of Gui.Busqueda.

-- Every document the search lists, one row each: its kind by name (tipos_busqueda) and number
-- (tipo_doc, 0 for the operational documents, which are told apart by name), the contact's nit,
-- name and phone, and its amount.
CREATE VIEW documentos_busqueda AS
    SELECT v.id, CASE v.tipo_documento WHEN 2 THEN 'Recibo' WHEN 30 THEN 'FYDUCA' WHEN 31 THEN 'DTO. 29-89' ELSE 'Factura' END AS tipo,
           CASE WHEN v.fel_serie IS NULL THEN v.serie ELSE v.fel_serie || '/' || coalesce(v.serie, '') END::text AS serie,
           CASE WHEN v.fel_numero IS NULL THEN v.numero ELSE v.fel_numero || '/' || coalesce(v.numero, '') END::text AS numero,
           v.fecha_emision AS fecha, v.nit::text AS nit, v.nombre::text AS nombre, v.monto, coalesce(v.anulado, false) AS anulado,
           v.tipo_documento AS tipo_doc, v.telefono::text AS telefono, false AS de_bancos, false AS de_boletas
    FROM ventas v
    UNION ALL
    SELECT n.id, 'Nota de Crédito Venta', n.serie, n.numero, n.fecha_emision, n.nit, n.nombre, n.monto, coalesce(n.anulado, false), 9,
           ct.telefono, false, false
    FROM notas_ventas n LEFT JOIN contactos ct ON ct.id = n.cliente
    UNION ALL
    SELECT r.id, 'Recibo de Caja', NULL, r.numero, r.emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), r.monto, false, 0,
           ct.telefono, false, false
    FROM recibos_caja r LEFT JOIN contactos ct ON ct.id = r.cliente
    UNION ALL
    SELECT e.id, 'Entrega Venta', NULL, e.numero, e.fecha_entrega, ct.nit, coalesce(nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), e.para),
           NULL, false, 0, coalesce(e.telefono, ct.telefono), false, false
    FROM entregas_ventas e LEFT JOIN contactos ct ON ct.id = e.contacto
    UNION ALL
    SELECT c.id, 'Cotización', c.serie, c.numero, c.fecha_emision, ct.nit, coalesce(c.nombre, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa)),
           c.monto, c.fecha_anulada IS NOT NULL, 15, ct.telefono, false, false
    FROM cotizaciones c LEFT JOIN contactos ct ON ct.id = c.cliente
    UNION ALL
    SELECT r.id, 'Recibo de Consignación', r.serie, r.numero, r.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa),
           r.monto, false, 0, ct.telefono, false, false
    FROM consignacion_recibos r LEFT JOIN contactos ct ON ct.id = r.contacto
    UNION ALL
    SELECT d.id, 'Devolución de Consignación', d.serie, d.numero, d.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa),
           NULL, false, 0, ct.telefono, false, false
    FROM consignacion_devoluciones d LEFT JOIN contactos ct ON ct.id = d.contacto
    UNION ALL
    SELECT c.id, CASE WHEN c.tipo_documento = 21 THEN 'Factura Especial' WHEN c.es_compra THEN 'Compra' ELSE 'Gasto' END,
           c.serie, c.numero, c.fecha_emision, c.nit, c.nombre, c.monto, coalesce(c.anulado, false), c.tipo_documento, c.telefono, false, false
    FROM compras c
    UNION ALL
    SELECT c.id, 'Compra en Dólares', c.serie, c.numero, c.fecha_emision, NULL, c.nombre, c.monto, coalesce(c.anulado, false), 19, NULL, false, false
    FROM compras_dolares c
    UNION ALL
    SELECT o.id, 'Orden de Compra', o.serie, o.numero, o.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), o.monto,
           coalesce(o.anulado, false), 23, coalesce(o.telefono_proveedor, ct.telefono), false, false
    FROM ordenes_compra o LEFT JOIN contactos ct ON ct.id = o.proveedor
    UNION ALL
    SELECT n.id, CASE WHEN n.tipo_documento = 13 THEN 'Nota de Débito Proveedor' ELSE 'Nota de Crédito Proveedor' END, n.serie, n.numero,
           n.fecha_emision, n.nit, n.nombre, n.monto, coalesce(n.anulado, false), n.tipo_documento, ct.telefono, false, false
    FROM notas_compras n LEFT JOIN contactos ct ON ct.id = n.proveedor
    UNION ALL
    SELECT r.id, td.nombre, r.serie, r.numero, r.fecha_emision, r.nit, r.nombre, r.monto, coalesce(r.anulado, false), r.tipo_documento,
           ct.telefono, false, false
    FROM retenciones r JOIN tipos_documento td ON td.id = r.tipo_documento LEFT JOIN contactos ct ON ct.id = r.contacto
    UNION ALL
    SELECT t.id, td.nombre, t.serie, t.numero, t.fecha_emision, NULL, t.nombre, t.monto, coalesce(t.anulado, false), t.tipo_documento,
           NULL, true, false
    FROM transacciones t JOIN tipos_documento td ON td.id = t.tipo_documento
    UNION ALL
    SELECT p.id, 'Póliza', p.serie, p.numero, p.fecha_emision, NULL, p.nombre, p.monto, coalesce(p.anulado, false), 10, NULL, false, false
    FROM polizas p
    UNION ALL
    SELECT a.id, 'Ajuste', NULL, a.numero, a.fecha, NULL, a.descripcion, NULL, false, 0, NULL, false, false
    FROM ajustes a
    UNION ALL
    SELECT s.id, 'Salida de Bodega', NULL, s.numero, s.fecha_emision, ct.nit, coalesce(nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), s.descripcion),
           NULL, false, 0, ct.telefono, false, false
    FROM salidas_bodega s LEFT JOIN contactos ct ON ct.id = s.contacto
    UNION ALL
    SELECT m.id, 'Movimiento de Bodega', NULL, m.numero, m.fecha_emision, NULL, m.descripcion, NULL, false, 0, NULL, false, false
    FROM movimientos_bodega m
    UNION ALL
    SELECT c.id, 'Conteo de Existencias', NULL, c.numero, c.fecha_emision, NULL, c.descripcion, NULL, false, 0, NULL, false, false
    FROM conteos c
    UNION ALL
    SELECT h.id, 'Hoja de Trabajo', NULL, h.numero, h.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa),
           h.precio_servicio, false, 0, ct.telefono, false, false
    FROM hojas_trabajo h LEFT JOIN contactos ct ON ct.id = h.cliente
    UNION ALL
    SELECT b.id, 'Boleta de Pago de Sueldo', b.serie, b.numero, b.fecha_emision, ct.nit,
           coalesce(nullif(b.nombre, ''), nombre_cliente(ct.nombres, ct.apellidos, ct.empresa)), b.monto, coalesce(b.anulado, false), 24,
           ct.telefono, false, true
    FROM boletas_sueldos b LEFT JOIN contactos ct ON ct.id = b.empleado
    UNION ALL
    SELECT b.id, 'Anticipo de Sueldo', b.serie, b.numero, b.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), b.monto,
           false, 0, ct.telefono, false, true
    FROM boletas_sueldos_anticipos b LEFT JOIN contactos ct ON ct.id = b.empleado
    UNION ALL
    SELECT p.id, 'Préstamo a Empleado', NULL, p.numero, p.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), p.monto,
           false, 0, ct.telefono, false, true
    FROM prestamos_terceros p LEFT JOIN contactos ct ON ct.id = p.contacto
    UNION ALL
    SELECT r.id, 'Recibo de Préstamo a Empleado', NULL, r.numero, r.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa),
           r.monto, false, 0, ct.telefono, false, true
    FROM prestamos_terceros_recibos r LEFT JOIN contactos ct ON ct.id = r.contacto
    UNION ALL
    SELECT b.id, 'Boleta de ' || b.tipo, b.serie, b.numero, b.fecha_emision, ct.nit, nombre_cliente(ct.nombres, ct.apellidos, ct.empresa), NULL,
           false, 0, ct.telefono, false, true
    FROM boletas_ausencias b LEFT JOIN contactos ct ON ct.id = b.empleado;

-- The search: p_texto in the number, series, name, nit or phone; the emission date within
-- p_del..p_al; the kind named p_doc. A NULL argument does not filter. Bank documents are listed
-- only with p_bancos, payroll documents only with p_boletas.
CREATE FUNCTION busqueda(p_bancos boolean, p_boletas boolean, p_texto varchar, p_del date, p_al date, p_doc varchar)
RETURNS TABLE (id integer, tipo text, serie text, numero text, fecha date, nit text, nombre text, monto numeric,
               anulado boolean, tipo_doc integer, telefono text)
LANGUAGE sql STABLE AS $$
    SELECT d.id, d.tipo, d.serie, d.numero, d.fecha, d.nit, d.nombre, d.monto, d.anulado, d.tipo_doc, d.telefono
    FROM documentos_busqueda d
    WHERE (p_bancos OR NOT d.de_bancos)
      AND (p_boletas OR NOT d.de_boletas)
      AND (p_texto IS NULL OR concat_ws(' ', d.serie, d.numero, d.nombre, d.nit, d.telefono) ILIKE '%' || p_texto || '%')
      AND (p_del IS NULL OR d.fecha >= p_del)
      AND (p_al IS NULL OR d.fecha <= p_al)
      AND (p_doc IS NULL OR d.tipo = p_doc)
    ORDER BY d.fecha DESC, d.tipo, d.numero
$$;

-- The documents a bank transaction can still be linked to (BusquedaAsociablesConTransaccion): the
-- ones that bring money in (p_cobrar) or take it out, not voided and with an amount left to link;
-- in dollars (p_dolares) only the dollar sales and purchases, else the others. tipodoc and
-- tipodoc_nombre find the document again (TipoDocumento.get_documento).
CREATE FUNCTION asociables_transacciones(p_cobrar boolean, p_dolares boolean)
RETURNS TABLE (doc integer, fecha date, tipodoc_nombre text, serie text, numero text, nombre text, total numeric,
               usuario text, tipodoc integer, por_asociar numeric)
LANGUAGE sql STABLE AS $$
    SELECT d.id_doc, d.fecha,
           CASE d.tipo_linea WHEN 'Recibo' THEN 'Recibo de Caja' WHEN 'Compra' THEN d.tipo_busqueda ELSE d.tipo_linea END,
           coalesce(v.serie, c.serie)::text, coalesce(v.numero, c.numero, d.numero)::text, d.nombre, d.total, d.usuario,
           CASE d.tipo_linea WHEN 'Venta' THEN v.tipo_documento WHEN 'Compra' THEN c.tipo_documento
                             WHEN 'Compra en dólares' THEN 19 WHEN 'Boleta de Pago de Sueldo' THEN 24 ELSE 0 END,
           d.por_asociar
    FROM documentos_transacciones d
         LEFT JOIN ventas v ON d.tipo_linea = 'Venta' AND v.id = d.id_doc
         LEFT JOIN compras c ON d.tipo_linea = 'Compra' AND c.id = d.id_doc
    WHERE d.tipo_linea <> 'Recibo Cuenta Ajena'
      AND NOT d.anulado AND d.por_asociar > 0
      AND (d.saldo > 0) = p_cobrar
      AND (coalesce(v.es_dolarizada, d.tipo_linea = 'Compra en dólares')) = p_dolares
    ORDER BY d.fecha, d.numero
$$;

-- Per side, as the picker calls them; the transaction's amount and exchange rate do not narrow
-- the list, the user picks among every pending document.
CREATE FUNCTION asociables_transacciones_por_cobrar(p_dolares boolean, p_monto numeric, p_tasa numeric)
RETURNS TABLE (doc integer, fecha date, tipodoc_nombre text, serie text, numero text, nombre text, total numeric,
               usuario text, tipodoc integer, por_asociar numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM asociables_transacciones(true, p_dolares) $$;

CREATE FUNCTION asociables_transacciones_por_pagar(p_dolares boolean, p_monto numeric, p_tasa numeric)
RETURNS TABLE (doc integer, fecha date, tipodoc_nombre text, serie text, numero text, nombre text, total numeric,
               usuario text, tipodoc integer, por_asociar numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM asociables_transacciones(false, p_dolares) $$;

-- The VAT books of the report catalog (LibroIva): every sale or purchase document of the company
-- in p_del..p_al with its amount split by kind and its VAT; credit notes count against. A voided
-- document stays in the book with zero amounts.
CREATE OR REPLACE FUNCTION libro_iva_ventas(p_del date, p_al date, p_empresa integer)
RETURNS TABLE (fecha date, documento text, serie text, numero text, nit text, nombre text, bienes numeric,
               servicios numeric, exento numeric, iva numeric, total numeric, anulado boolean)
LANGUAGE sql STABLE AS $$
    SELECT d.fecha, d.documento, d.serie, d.numero, d.nit, d.nombre,
           CASE WHEN d.libro IN (2, 8) OR d.anulado THEN 0 ELSE round(d.total / (1 + d.tasa), 2) END,
           CASE WHEN d.libro = 2 AND NOT d.anulado THEN round(d.total / (1 + d.tasa), 2) ELSE 0 END,
           CASE WHEN d.libro = 8 AND NOT d.anulado THEN d.total ELSE 0 END,
           CASE WHEN d.libro = 8 OR d.anulado THEN 0 ELSE d.total - round(d.total / (1 + d.tasa), 2) END,
           CASE WHEN d.anulado THEN 0 ELSE d.total END, d.anulado
    FROM (SELECT v.fecha_emision AS fecha, td.abreviatura::text AS documento, coalesce(v.fel_serie, v.serie)::text AS serie,
                 coalesce(v.fel_numero, v.numero)::text AS numero, v.nit::text AS nit, v.nombre::text AS nombre, v.libro_iva AS libro,
                 coalesce(v.iva, 0) AS tasa, coalesce(v.monto, 0) AS total, coalesce(v.anulado, false) AS anulado
          FROM ventas v LEFT JOIN tipos_documento td ON td.id = v.tipo_documento
          WHERE v.fecha_emision BETWEEN p_del AND p_al AND (v.empresa = p_empresa OR v.empresa IS NULL) AND coalesce(v.fiscal, true)
          UNION ALL
          SELECT n.fecha_emision, 'NC', coalesce(n.fel_serie, n.serie), coalesce(n.fel_numero, n.numero), n.nit, n.nombre, n.libro_iva,
                 coalesce(n.iva, 0), -coalesce(n.monto, 0), coalesce(n.anulado, false)
          FROM notas_ventas n
          WHERE n.fecha_emision BETWEEN p_del AND p_al AND (n.empresa = p_empresa OR n.empresa IS NULL) AND coalesce(n.fiscal, true)) d
    ORDER BY d.fecha, d.serie, d.numero
$$;

CREATE OR REPLACE FUNCTION libro_iva_ventas_por_dia(p_del date, p_al date, p_empresa integer)
RETURNS TABLE (fecha date, documentos bigint, bienes numeric, servicios numeric, exento numeric, iva numeric, total numeric)
LANGUAGE sql STABLE AS $$
    SELECT fecha, count(*), sum(bienes), sum(servicios), sum(exento), sum(iva), sum(total)
    FROM libro_iva_ventas(p_del, p_al, p_empresa)
    GROUP BY fecha ORDER BY fecha
$$;

CREATE OR REPLACE FUNCTION libro_iva_compras(p_del date, p_al date, p_empresa integer)
RETURNS TABLE (fecha date, documento text, serie text, numero text, nit text, nombre text, bienes numeric,
               servicios numeric, combustible numeric, importaciones numeric, pequeno_contribuyente numeric,
               exento numeric, iva numeric, total numeric, anulado boolean)
LANGUAGE sql STABLE AS $$
    SELECT d.fecha, d.documento, d.serie, d.numero, d.nit, d.nombre,
           round(d.bienes / (1 + d.tasa), 2), round(d.servicios / (1 + d.tasa), 2), round(d.combustible / (1 + d.tasa), 2),
           round(d.importaciones / (1 + d.tasa), 2), d.peqcontrib, d.exento,
           (d.bienes + d.servicios + d.combustible + d.importaciones)
             - round(d.bienes / (1 + d.tasa), 2) - round(d.servicios / (1 + d.tasa), 2)
             - round(d.combustible / (1 + d.tasa), 2) - round(d.importaciones / (1 + d.tasa), 2),
           d.bienes + d.servicios + d.combustible + d.importaciones + d.peqcontrib + d.exento, d.anulado
    FROM (SELECT c.fecha_emision AS fecha, td.abreviatura::text AS documento, c.serie::text AS serie, c.numero::text AS numero,
                 c.nit::text AS nit, c.nombre::text AS nombre, coalesce(c.iva, 0) AS tasa, coalesce(c.anulado, false) AS anulado,
                 CASE WHEN c.anulado THEN 0 WHEN c.bienes + c.servicios + c.combustible + c.importaciones + c.peqcontrib + c.exento = 0
                      THEN CASE WHEN c.libro_iva IN (4, 5, 6, 7) THEN 0 ELSE coalesce(c.monto, 0) END ELSE coalesce(c.bienes, 0) END AS bienes,
                 CASE WHEN c.anulado THEN 0 WHEN c.bienes + c.servicios + c.combustible + c.importaciones + c.peqcontrib + c.exento = 0
                      THEN CASE WHEN c.libro_iva = 4 THEN coalesce(c.monto, 0) ELSE 0 END ELSE coalesce(c.servicios, 0) END AS servicios,
                 CASE WHEN c.anulado THEN 0 WHEN c.bienes + c.servicios + c.combustible + c.importaciones + c.peqcontrib + c.exento = 0
                      THEN CASE WHEN c.libro_iva = 6 THEN coalesce(c.monto, 0) ELSE 0 END ELSE coalesce(c.combustible, 0) END AS combustible,
                 CASE WHEN c.anulado THEN 0 WHEN c.bienes + c.servicios + c.combustible + c.importaciones + c.peqcontrib + c.exento = 0
                      THEN CASE WHEN c.libro_iva = 5 THEN coalesce(c.monto, 0) ELSE 0 END ELSE coalesce(c.importaciones, 0) END AS importaciones,
                 CASE WHEN c.anulado THEN 0 WHEN c.bienes + c.servicios + c.combustible + c.importaciones + c.peqcontrib + c.exento = 0
                      THEN CASE WHEN c.libro_iva = 7 THEN coalesce(c.monto, 0) ELSE 0 END ELSE coalesce(c.peqcontrib, 0) END AS peqcontrib,
                 CASE WHEN c.anulado THEN 0 ELSE coalesce(c.exento, 0) END AS exento
          FROM compras c LEFT JOIN tipos_documento td ON td.id = c.tipo_documento
          WHERE c.fecha_emision BETWEEN p_del AND p_al AND (c.empresa = p_empresa OR c.empresa IS NULL) AND coalesce(c.fiscal, true)
          UNION ALL
          SELECT n.fecha_emision, td.abreviatura, n.serie, n.numero, n.nit, n.nombre, coalesce(n.iva, 0), coalesce(n.anulado, false),
                 CASE WHEN n.anulado THEN 0 WHEN n.tipo_documento = 12 THEN -coalesce(n.monto, 0) ELSE coalesce(n.monto, 0) END, 0, 0, 0, 0, 0
          FROM notas_compras n LEFT JOIN tipos_documento td ON td.id = n.tipo_documento
          WHERE n.fecha_emision BETWEEN p_del AND p_al AND (n.empresa = p_empresa OR n.empresa IS NULL) AND coalesce(n.fiscal, true)) d
    ORDER BY d.fecha, d.serie, d.numero
$$;

CREATE OR REPLACE FUNCTION libro_iva_compras_proveedores(p_del date, p_al date, p_empresa integer)
RETURNS TABLE (nit text, nombre text, documentos bigint, iva numeric, total numeric)
LANGUAGE sql STABLE AS $$
    SELECT nit, max(nombre), count(*), sum(iva), sum(total)
    FROM libro_iva_compras(p_del, p_al, p_empresa)
    WHERE NOT anulado
    GROUP BY nit ORDER BY sum(total) DESC
$$;
