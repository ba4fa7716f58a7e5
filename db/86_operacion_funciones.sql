-- Operacion: triggers, functions and the foreign keys to other areas' tables. Loaded after every
-- table exists.

-- A purchase's amounts follow its lines: monto is their sum, booked as importaciones (VAT book 5),
-- combustible (book 6) or bienes. Compra.actualizarMonto reads them back.
CREATE FUNCTION actualizar_montos_compra(p_compra integer) RETURNS void
LANGUAGE sql AS $$
    UPDATE compras c SET
        monto = t.total,
        importaciones = CASE WHEN c.libro_iva = 5 THEN t.total ELSE 0 END,
        combustible = CASE WHEN c.libro_iva = 6 THEN t.total ELSE 0 END,
        bienes = CASE WHEN c.libro_iva IN (5, 6) THEN 0 ELSE t.total END
    FROM (SELECT COALESCE(SUM(monto), 0) AS total FROM lineas_compras WHERE compra = p_compra) t
    WHERE c.id = p_compra AND c.es_compra
$$;

CREATE FUNCTION lineas_compras_montos() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    IF TG_OP IN ('UPDATE', 'DELETE') THEN
        PERFORM actualizar_montos_compra(OLD.compra);
    END IF;
    IF TG_OP IN ('INSERT', 'UPDATE') THEN
        PERFORM actualizar_montos_compra(NEW.compra);
    END IF;
    RETURN NULL;
END $$;
CREATE TRIGGER lineas_compras_montos AFTER INSERT OR UPDATE OR DELETE ON lineas_compras
    FOR EACH ROW EXECUTE PROCEDURE lineas_compras_montos();

-- A purchase in dollars takes its id from the shared document sequence and leaves it in
-- compras_dolares_id_seq, whose currval CompraDolares reads back after the insert.
CREATE FUNCTION compras_dolares_id() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    PERFORM setval('compras_dolares_id_seq', NEW.id);
    RETURN NEW;
END $$;
CREATE TRIGGER compras_dolares_id BEFORE INSERT ON compras_dolares
    FOR EACH ROW EXECUTE PROCEDURE compras_dolares_id();

-- The program writes supplier 0 for "none" (EditarGasto's "Guardar y Nuevo" carries it over); it
-- is stored as NULL, the "none" that the key to contactos accepts and Compra reads back.
CREATE FUNCTION compras_sin_proveedor() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    NEW.proveedor := NULLIF(NEW.proveedor, 0);
    RETURN NEW;
END $$;
CREATE TRIGGER compras_sin_proveedor BEFORE INSERT OR UPDATE ON compras
    FOR EACH ROW EXECUTE PROCEDURE compras_sin_proveedor();

-- What is still to be received of an order line: all of it until the order is billed in a
-- purchase.
CREATE FUNCTION lineas_ordenes_compra_saldo() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    NEW.saldo := CASE WHEN (SELECT compra FROM ordenes_compra WHERE id = NEW.orden_compra) IS NULL
                      THEN COALESCE(NEW.cantidad, 0) ELSE 0 END;
    RETURN NEW;
END $$;
CREATE TRIGGER lineas_ordenes_compra_saldo BEFORE INSERT OR UPDATE ON lineas_ordenes_compra
    FOR EACH ROW EXECUTE PROCEDURE lineas_ordenes_compra_saldo();

CREATE FUNCTION ordenes_compra_saldo() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    IF NEW.compra IS DISTINCT FROM OLD.compra THEN
        UPDATE lineas_ordenes_compra SET saldo = saldo WHERE orden_compra = NEW.id;
    END IF;
    RETURN NULL;
END $$;
CREATE TRIGGER ordenes_compra_saldo AFTER UPDATE ON ordenes_compra
    FOR EACH ROW EXECUTE PROCEDURE ordenes_compra_saldo();

-- The amount without IVA: neto(1120, 0.12) = 1000.00.
CREATE FUNCTION neto(monto numeric, iva numeric) RETURNS numeric
LANGUAGE sql IMMUTABLE AS $$
    SELECT round(COALESCE(monto, 0) / (1 + COALESCE(iva, 0)), 2)
$$;

-- Special invoices (tipo 21) issued between two dates, with the ISR and IVA withheld and the
-- amount paid (Compra.reporteFacturasEspeciales).
CREATE FUNCTION facturas_especiales(p_del date, p_al date)
RETURNS TABLE (id integer, fecha date, serie varchar, numero varchar, nit varchar, nombre varchar,
               concepto varchar, monto numeric, neto numeric, iva numeric, isr numeric, total_pago numeric)
LANGUAGE sql STABLE AS $$
    SELECT c.id, c.fecha_emision, c.serie, c.numero, c.nit, c.nombre, c.concepto, c.monto,
           neto(c.monto, c.iva),
           c.monto - neto(c.monto, c.iva),
           round(neto(c.monto, c.iva) * c.isr, 2),
           c.monto - (c.monto - neto(c.monto, c.iva)) - round(neto(c.monto, c.iva) * c.isr, 2)
    FROM compras c
    WHERE c.tipo_documento = 21 AND NOT COALESCE(c.anulado, false) AND c.fecha_emision BETWEEN p_del AND p_al
    ORDER BY c.fecha_emision, c.serie, c.numero
$$;

-- The data a special invoice prints: the document, its amounts and the amount in words (in the
-- report layout, from total_letras).
CREATE FUNCTION impresion_factura_especial(p_id integer)
RETURNS TABLE (id integer, serie varchar, numero varchar, fecha_emision date, nit varchar, nombre varchar,
               direccion varchar, concepto varchar, monto numeric, neto numeric, iva numeric, isr numeric,
               total_pago numeric)
LANGUAGE sql STABLE AS $$
    SELECT f.id, f.serie, f.numero, f.fecha, f.nit, f.nombre, c.direccion, f.concepto, f.monto, f.neto,
           f.iva, f.isr, f.total_pago
    FROM facturas_especiales('-infinity', 'infinity') f JOIN compras c ON c.id = f.id
    WHERE f.id = p_id
$$;

-- A copy of a journal entry with its lines under the given number; returns the copy's id.
CREATE FUNCTION duplicar_poliza(p_id integer, p_numero varchar) RETURNS integer
LANGUAGE plpgsql AS $$
DECLARE
    nuevo integer;
BEGIN
    INSERT INTO polizas (tipo_documento, serie, numero, nombre, concepto, fecha_emision, fecha_contable,
                         fecha_operacion, monto, anulado, apertura, fiscal, es_presupuesto, escenario,
                         empresa, usuario, rubro_proyecto)
    SELECT tipo_documento, serie, p_numero, nombre, concepto, fecha_emision, fecha_contable,
           current_date, monto, false, apertura, fiscal, es_presupuesto, escenario, empresa,
           current_user, rubro_proyecto
    FROM polizas WHERE id = p_id
    RETURNING id INTO nuevo;
    INSERT INTO lineas_polizas (padre, cuenta_contable, debe, haber, descripcion)
    SELECT nuevo, cuenta_contable, debe, haber, descripcion FROM lineas_polizas WHERE padre = p_id ORDER BY id;
    RETURN nuevo;
END $$;

-- Documents point at their withholdings; a withholding still used can't be deleted.
ALTER TABLE ventas ADD FOREIGN KEY (retencion) REFERENCES retenciones (id) ON DELETE RESTRICT;
ALTER TABLE ventas ADD FOREIGN KEY (retencion_isr) REFERENCES retenciones (id) ON DELETE RESTRICT;
ALTER TABLE compras ADD FOREIGN KEY (retencion) REFERENCES retenciones (id) ON DELETE RESTRICT;
ALTER TABLE compras ADD FOREIGN KEY (retencion_isr) REFERENCES retenciones (id) ON DELETE RESTRICT;
ALTER TABLE compras_dolares ADD FOREIGN KEY (retencion_isr) REFERENCES retenciones (id) ON DELETE RESTRICT;

-- operaciones: every document with the user and date it was entered on, for the day's list
-- (Operacion, qry_operacion). tipo is the text each editor and TipoDocumento.get_documento know
-- the document by; tipo_doc its document type, 0 for the kinds told apart by tipo alone. Kinds
-- whose table another area has not made are left out, and missing columns read as NULL.
CREATE FUNCTION pg_temp.op_col(t text, VARIADIC cols text[]) RETURNS text
LANGUAGE sql AS $$
    SELECT COALESCE((SELECT format('d.%I', c) FROM unnest(cols) WITH ORDINALITY AS u(c, n)
                     WHERE EXISTS (SELECT 1 FROM information_schema.columns
                                   WHERE table_schema = 'public' AND table_name = t AND column_name = u.c)
                     ORDER BY n LIMIT 1), 'NULL')
$$;

DO $$
DECLARE
    k record;
    partes text[] := '{}';
BEGIN
    FOR k IN SELECT * FROM (VALUES
        ('compras', $q$CASE WHEN d.es_compra THEN 'Compra' WHEN d.tipo_documento = 21 THEN 'Factura Especial' ELSE 'Gasto' END$q$, 'd.tipo_documento'),
        ('compras_dolares', $q$'Compra en dólares'$q$, '19'),
        ('ordenes_compra', $q$'Orden de Compra'$q$, '23'),
        ('notas_compras', $q$CASE WHEN d.tipo_documento = 13 THEN 'Nota de Débito Proveedor' ELSE 'Nota de Crédito Proveedor' END$q$, 'd.tipo_documento'),
        ('retenciones', $q$(SELECT nombre FROM tipos_documento WHERE id = d.tipo_documento)$q$, 'd.tipo_documento'),
        ('polizas', $q$'Póliza'$q$, '10'),
        ('ventas', $q$(SELECT nombre FROM tipos_documento WHERE id = d.tipo_documento)$q$, 'd.tipo_documento'),
        ('notas_ventas', $q$'Nota de Crédito'$q$, '9'),
        ('cotizaciones', $q$'Cotización'$q$, '15'),
        ('transacciones', $q$(SELECT nombre FROM tipos_documento WHERE id = d.tipo_documento)$q$, 'd.tipo_documento'),
        ('boletas_sueldos', $q$'Boleta de Pago de Sueldo'$q$, '24'),
        ('recibos_caja', $q$'Recibo de Caja'$q$, '0'),
        ('entregas_ventas', $q$'Entrega Venta'$q$, '0'),
        ('consignacion_recibos', $q$'Recibo de Consignación'$q$, '0'),
        ('consignacion_devoluciones', $q$'Devolución de Consignación'$q$, '0'),
        ('ajustes', $q$'Ajuste'$q$, '0'),
        ('salidas_bodega', $q$'Salida de Bodega'$q$, '0'),
        ('movimientos_bodega', $q$'Movimiento de Bodega'$q$, '0'),
        ('conteos', $q$'Conteo de Existencias'$q$, '0'),
        ('hojas_trabajo', $q$'Hoja de Trabajo'$q$, '0'),
        ('boletas_sueldos_anticipos', $q$'Anticipo de Sueldo'$q$, '0'),
        ('prestamos_terceros', $q$'Préstamo a Empleado'$q$, '0'),
        ('prestamos_terceros_recibos', $q$'Recibo de Préstamo a Empleado'$q$, '0'),
        ('boletas_ausencias', $q$d.tipo$q$, '0')
    ) AS x (tabla, tipo, tipo_doc)
    LOOP
        IF to_regclass('public.' || k.tabla) IS NULL THEN
            CONTINUE;
        END IF;
        partes := partes || format(
            'SELECT d.id, (%s)::text AS tipo, %s::text AS serie, %s::text AS numero, %s::date AS fecha, '
            '%s::text AS nombre, %s::numeric AS monto, %s::text AS usuario, COALESCE(%s::boolean, false) AS anulado, '
            '(%s)::integer AS tipo_doc, COALESCE(%s::text, '''') AS lote_operacion, %s::date AS fecha_operacion FROM %I d',
            k.tipo,
            pg_temp.op_col(k.tabla, 'serie'),
            pg_temp.op_col(k.tabla, 'numero'),
            pg_temp.op_col(k.tabla, 'fecha_emision', 'fecha', 'desde'),
            pg_temp.op_col(k.tabla, 'nombre', 'nombre_empleado', 'descripcion', 'concepto'),
            pg_temp.op_col(k.tabla, 'monto', 'total', 'cantidad'),
            pg_temp.op_col(k.tabla, 'usuario'),
            pg_temp.op_col(k.tabla, 'anulado'),
            k.tipo_doc,
            pg_temp.op_col(k.tabla, 'lote_operacion'),
            pg_temp.op_col(k.tabla, 'fecha_operacion', 'fecha_emision', 'fecha'),
            k.tabla);
    END LOOP;
    EXECUTE 'CREATE VIEW operaciones AS ' || array_to_string(partes, ' UNION ALL ');
END $$;

-- Work sheets from the online application (ImportarHojas). A record names its person by the
-- contact's NIT or code and its project by the project's code; the person must be a service
-- officer (encargados_servicios). importar_hojas_errores lists what stops the import of a
-- company's records between two dates.
CREATE FUNCTION importar_hojas_errores(p_del date, p_al date, p_empresa text)
RETURNS TABLE (fecha date, empleado varchar, proyecto varchar, error text)
LANGUAGE sql STABLE AS $$
    SELECT r.fecha, r.empleado, r.proyecto, e.error
    FROM hojas.registros r
         JOIN hojas.empresas he ON he.id = r.empresa
         CROSS JOIN LATERAL (
             SELECT 'No existe el proyecto ' || r.proyecto AS error
             WHERE NOT EXISTS (SELECT 1 FROM proyectos p WHERE p.codigo = r.proyecto)
             UNION ALL
             SELECT 'No hay un encargado de servicio con NIT o código ' || r.empleado
             WHERE NOT EXISTS (SELECT 1 FROM encargados_servicios es JOIN contactos c ON c.id = es.contacto
                               WHERE NOT es.desactivado AND r.empleado IN (c.nit, c.codigo))
             UNION ALL
             SELECT 'La hora final no es posterior a la inicial'
             WHERE r.hora_fin <= r.hora_inicio) e
    WHERE he.nombre = p_empresa AND r.fecha BETWEEN p_del AND p_al AND r.hoja_trabajo IS NULL
    ORDER BY r.fecha, r.empleado
$$;

-- Makes a work sheet of every record not yet imported: the person's ordinary rate, or the double
-- one on the given holidays (whose name goes to the notes), in cost heading p_rubro. Returns the
-- sheets made.
CREATE FUNCTION importar_hojas(p_del date, p_al date, p_empresa text, p_feriados date[], p_nombres text[], p_rubro integer)
RETURNS SETOF integer
LANGUAGE plpgsql AS $$
DECLARE
    r record;
    hoja integer;
    feriado integer;
    ultimo integer;
BEGIN
    IF EXISTS (SELECT 1 FROM importar_hojas_errores(p_del, p_al, p_empresa)) THEN
        RAISE EXCEPTION 'Hay registros con errores; no se importó nada.';
    END IF;
    SELECT COALESCE(MAX(numero::integer), 0) INTO ultimo FROM hojas_trabajo WHERE numero ~ '^[0-9]+$';
    FOR r IN
        SELECT h.*, p.id AS id_proyecto, p.cliente, es.id AS id_encargado, es.ordinarias, es.dobles
        FROM hojas.registros h
             JOIN hojas.empresas he ON he.id = h.empresa
             JOIN proyectos p ON p.codigo = h.proyecto
             JOIN LATERAL (SELECT es.* FROM encargados_servicios es JOIN contactos c ON c.id = es.contacto
                           WHERE NOT es.desactivado AND h.empleado IN (c.nit, c.codigo)
                           ORDER BY es.id LIMIT 1) es ON true
        WHERE he.nombre = p_empresa AND h.fecha BETWEEN p_del AND p_al AND h.hoja_trabajo IS NULL
        ORDER BY h.fecha, h.hora_inicio, h.id
    LOOP
        feriado := array_position(p_feriados, r.fecha);
        ultimo := ultimo + 1;
        INSERT INTO hojas_trabajo (numero, proyecto, rubro_proyecto, cliente, encargado, servicio, descripcion,
                                   notas, fecha_emision, fecha_operacion, hora_inicio, hora_fin, horas,
                                   costo_servicio, precio_servicio, usuario)
        SELECT lpad(ultimo::text, 5, '0'), r.id_proyecto, p_rubro, r.cliente, r.id_encargado, s.id, r.descripcion,
               CASE WHEN feriado IS NOT NULL THEN p_nombres[feriado] END, r.fecha, current_date, r.hora_inicio,
               r.hora_fin, round(extract(epoch FROM r.hora_fin - r.hora_inicio) / 3600, 2),
               s.costo_servicio, s.precio, current_user
        FROM (SELECT NULL::integer AS id, NULL::numeric AS costo_servicio, NULL::numeric AS precio) x
             LEFT JOIN productos s ON s.id = CASE WHEN feriado IS NOT NULL THEN COALESCE(r.dobles, r.ordinarias) ELSE r.ordinarias END
        RETURNING id INTO hoja;
        UPDATE hojas.registros SET hoja_trabajo = hoja WHERE id = r.id;
        RETURN NEXT hoja;
    END LOOP;
END $$;

-- One example profile for each import destination, so that each import opens with a profile to
-- run; users copy and adjust them (PerfilesImportacion). Both read a comma-separated file with a
-- header row, in the order of the destination's columns; dates may be yyyy-mm-dd or dd/mm/yyyy.
WITH p AS (
    INSERT INTO importar.perfiles (descripcion, destino, tipo_archivo, codificacion, delimitador, delimitador_texto,
                                   fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja)
    VALUES ('Documentos SAT (csv)', 'DocumentosSAT', 'csv', 'utf8', ',', '"', 1, 2, 5, 1)
    RETURNING id
), c AS (
    INSERT INTO importar.perfiles_columnas (perfil, columna_destino, columna_destino_descripcion, indice_columna)
    SELECT p.id, dc.columna, dc.descripcion, dc.orden FROM p, importar.destinos_columnas dc
    WHERE dc.destino = 'DocumentosSAT'
)
INSERT INTO importar.perfiles_acciones (perfil, orden, descripcion, comando)
SELECT p.id, 1, 'Gastos de los documentos recibidos', $c$INSERT INTO compras (tipo_documento, es_compra, serie, numero, nit, nombre, fecha_emision, fecha_contable, fecha_operacion, concepto, egreso, libro_iva, monto, iva, fiscal, vence, empresa, usuario)
SELECT 4, false, NULLIF(d.serie, ''), d.numero, d.nit_emisor, d.nombre_emisor, f.fecha, f.fecha, current_date, 'DTE ' || COALESCE(d.autorizacion, ''), 0,
       CASE WHEN d.tipo_dte ILIKE 'FPEQ%' THEN 7 ELSE 3 END, replace(d.monto, ',', '')::numeric,
       CASE WHEN d.tipo_dte ILIKE 'FPEQ%' THEN 0 ELSE (SELECT tasa_iva FROM parametros LIMIT 1) END, true, 0, (SELECT min(id) FROM empresas), current_user
FROM importar_datos d
     CROSS JOIN LATERAL (SELECT CASE WHEN d.fecha_emision ~ '^[0-9]{4}-' THEN left(d.fecha_emision, 10)::date
                                     ELSE to_date(left(d.fecha_emision, 10), 'DD/MM/YYYY') END AS fecha) f
WHERE COALESCE(d.estado, '') NOT ILIKE 'anulad%' AND COALESCE(d.tipo_dte, '') NOT ILIKE 'NCRE%'
  AND NOT EXISTS (SELECT 1 FROM compras c WHERE c.nit = d.nit_emisor AND c.tipo_documento = 4
                  AND COALESCE(c.serie, '') = COALESCE(d.serie, '') AND c.numero = d.numero)$c$
FROM p;

WITH p AS (
    INSERT INTO importar.perfiles (descripcion, destino, tipo_archivo, codificacion, delimitador, delimitador_texto,
                                   fila_encabezado, fila_inicio_datos, columnas_por_fila, numero_hoja)
    VALUES ('Estado de cuenta (csv)', 'TransaccionesBancarias', 'csv', 'utf8', ',', '"', 1, 2, 3, 1)
    RETURNING id
), c AS (
    INSERT INTO importar.perfiles_columnas (perfil, columna_destino, columna_destino_descripcion, indice_columna)
    SELECT p.id, dc.columna, dc.descripcion, dc.orden FROM p, importar.destinos_columnas dc
    WHERE dc.destino = 'TransaccionesBancarias'
)
INSERT INTO importar.perfiles_acciones (perfil, orden, descripcion, comando)
SELECT p.id, 1, 'Débitos y créditos en la primera cuenta bancaria', $c$INSERT INTO transacciones (cuenta_bancaria, tipo_documento, numero, fecha_emision, fecha_contable, fecha_operacion, nombre, concepto, monto, categoria, usuario)
SELECT (SELECT min(id) FROM cuentas_bancarias), CASE WHEN m.debito <> 0 THEN 7 ELSE 8 END, d.numero, f.fecha, f.fecha, current_date,
       d.descripcion, 'Importado del estado de cuenta', abs(m.debito - m.credito), CASE WHEN m.debito <> 0 THEN -2 ELSE -1 END, current_user
FROM importar_datos d
     CROSS JOIN LATERAL (SELECT COALESCE(NULLIF(replace(d.debito, ',', ''), '')::numeric, 0) AS debito,
                                COALESCE(NULLIF(replace(d.credito, ',', ''), '')::numeric, 0) AS credito) m
     CROSS JOIN LATERAL (SELECT CASE WHEN d.fecha ~ '^[0-9]{4}-' THEN left(d.fecha, 10)::date
                                     ELSE to_date(left(d.fecha, 10), 'DD/MM/YYYY') END AS fecha) f
WHERE (SELECT min(id) FROM cuentas_bancarias) IS NOT NULL AND m.debito - m.credito <> 0$c$
FROM p;
