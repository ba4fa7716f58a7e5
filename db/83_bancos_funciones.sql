-- Banks and projects: views, functions, foreign keys and the seed rows that sit in other areas'
-- tables. Loaded after every table exists.

-- The bank document types: the sign in saldo tells income (+1) from expense (-1). A transaction
-- being typed has no type yet (TiposDocumento.Ninguno, 0) while EditarTransaccion loads.
INSERT INTO tipos_documento (id, nombre, abreviatura, saldo, modulo, orden, lleva_iva) VALUES
    (0, 'Ninguno', '', 0, '', 0, false),
    (5, 'Cheque', 'CH', -1, 'bancos', 1, false),
    (6, 'Depósito', 'DP', 1, 'bancos', 2, false),
    (7, 'Débito', 'ND', -1, 'bancos', 3, false),
    (8, 'Crédito', 'NC', 1, 'bancos', 4, false),
    (29, 'Hoja de Trabajo', 'HT', 0, 'proyectos', 1, false)
ON CONFLICT (id) DO NOTHING;

-- Journal lines share the id sequence of the other document line tables.
CREATE SEQUENCE IF NOT EXISTS lineas_id_seq;
ALTER TABLE lineas_partidas_transacciones ALTER id SET DEFAULT nextval('lineas_id_seq');
-- A transaction is a document: its id comes from the sequence of the others, so that the padre
-- of its entry lines names it alone.
ALTER TABLE transacciones ALTER id SET DEFAULT nextval('documentos_id_seq');

-- Link tables between a transaction and the document it pays or collects (AsociacionTransaccion).
-- Made here only where the area that owns the document has not made them.
CREATE TABLE IF NOT EXISTS transacciones_compras (id serial PRIMARY KEY, transaccion integer NOT NULL, compra integer NOT NULL, monto numeric(14,2));
CREATE TABLE IF NOT EXISTS transacciones_ventas (id serial PRIMARY KEY, transaccion integer NOT NULL, venta integer NOT NULL, monto numeric(14,2));
CREATE TABLE IF NOT EXISTS transacciones_recibos (id serial PRIMARY KEY, transaccion integer NOT NULL, recibo integer NOT NULL, monto numeric(14,2));
CREATE TABLE IF NOT EXISTS transacciones_compras_dolares (id serial PRIMARY KEY, transaccion integer NOT NULL, compra integer NOT NULL, monto numeric(14,2));
CREATE TABLE IF NOT EXISTS transacciones_boletas_sueldos (id serial PRIMARY KEY, transaccion integer NOT NULL, boleta_sueldo integer NOT NULL, monto numeric(14,2));
CREATE TABLE IF NOT EXISTS transacciones_boletas_sueldos_anticipos (id serial PRIMARY KEY, transaccion integer NOT NULL, boleta_sueldo_anticipo integer NOT NULL, monto numeric(14,2));

-- Every link of every transaction, with the document type as EditarLineasTransacciones names it.
CREATE VIEW transacciones_asociaciones AS
    SELECT id, transaccion, compra AS id_doc, monto, 'Compra'::text AS tipo_linea FROM transacciones_compras
    UNION ALL SELECT id, transaccion, venta, monto, 'Venta' FROM transacciones_ventas
    UNION ALL SELECT id, transaccion, recibo, monto, 'Recibo' FROM transacciones_recibos
    UNION ALL SELECT id, transaccion, compra, monto, 'Compra en dólares' FROM transacciones_compras_dolares
    UNION ALL SELECT id, transaccion, boleta_sueldo, monto, 'Boleta de Pago de Sueldo' FROM transacciones_boletas_sueldos
    UNION ALL SELECT id, transaccion, boleta_sueldo_anticipo, monto, 'Anticipo de Sueldo' FROM transacciones_boletas_sueldos_anticipos
    UNION ALL SELECT id, transaccion, prestamo_terceros, monto, 'Préstamo a Empleado' FROM transacciones_prestamos_terceros
    UNION ALL SELECT id, transaccion, recibo, monto, 'Recibo de Préstamo a Empleado' FROM transacciones_prestamos_terceros_recibos
    UNION ALL SELECT id, transaccion, recibo, monto, 'Recibo Cuenta Ajena' FROM transacciones_recibos_cuenta_ajena;

-- Name and concept of a transaction as one line of text.
CREATE OR REPLACE FUNCTION descripcion_transaccion(nombre text, descripcion text) RETURNS text
LANGUAGE sql IMMUTABLE AS $$
    SELECT CASE
        WHEN coalesce($1, '') = '' THEN coalesce($2, '')
        WHEN coalesce($2, '') = '' THEN $1
        ELSE $1 || ' - ' || $2
    END
$$;

-- Balances of every account at a date. real: every valid transaction; banco: the reconciled ones;
-- documentos and notas: what is still in transit, cheques and deposits apart from debit and credit
-- notes, so that banco + documentos + notas = real.
CREATE OR REPLACE FUNCTION saldos_cuentas_bancarias(al date)
RETURNS TABLE (cuenta integer, saldo_real numeric, saldo_banco numeric, saldo_documentos numeric, saldo_notas numeric)
LANGUAGE sql STABLE AS $$
    SELECT cb.id,
           coalesce(sum(t.monto * td.saldo), 0),
           coalesce(sum(t.monto * td.saldo) FILTER (WHERE t.conciliada), 0),
           coalesce(sum(t.monto * td.saldo) FILTER (WHERE NOT t.conciliada AND t.tipo_documento IN (5, 6)), 0),
           coalesce(sum(t.monto * td.saldo) FILTER (WHERE NOT t.conciliada AND t.tipo_documento NOT IN (5, 6)), 0)
    FROM cuentas_bancarias cb
         LEFT JOIN (transacciones t JOIN tipos_documento td ON t.tipo_documento = td.id)
           ON t.cuenta_bancaria = cb.id AND NOT t.anulado AND t.fecha_emision <= $1
    GROUP BY cb.id
$$;

-- Income, expenses and their difference for every account within a range.
CREATE OR REPLACE FUNCTION movimiento_cuentas_bancarias(del date, al date)
RETURNS TABLE (cuenta integer, ingresos numeric, egresos numeric, saldo numeric)
LANGUAGE sql STABLE AS $$
    SELECT cb.id,
           coalesce(sum(t.monto) FILTER (WHERE td.saldo > 0), 0),
           coalesce(sum(t.monto) FILTER (WHERE td.saldo < 0), 0),
           coalesce(sum(t.monto * td.saldo), 0)
    FROM cuentas_bancarias cb
         LEFT JOIN (transacciones t JOIN tipos_documento td ON t.tipo_documento = td.id)
           ON t.cuenta_bancaria = cb.id AND NOT t.anulado AND t.fecha_emision BETWEEN $1 AND $2
    GROUP BY cb.id
$$;

-- Income, expenses and balance of every fund within a range, in local currency and in dollars.
CREATE OR REPLACE FUNCTION movimiento_fondos_bancos(del date, al date)
RETURNS TABLE (fondo_bancos integer, ingresos numeric, egresos numeric, saldo numeric,
               ingresos_dolares numeric, egresos_dolares numeric, saldo_dolares numeric)
LANGUAGE sql STABLE AS $$
    SELECT f.id,
           coalesce(sum(l.monto) FILTER (WHERE td.saldo > 0), 0),
           coalesce(sum(l.monto) FILTER (WHERE td.saldo < 0), 0),
           coalesce(sum(l.monto * td.saldo), 0),
           coalesce(sum(l.monto_dolares) FILTER (WHERE td.saldo > 0), 0),
           coalesce(sum(l.monto_dolares) FILTER (WHERE td.saldo < 0), 0),
           coalesce(sum(l.monto_dolares * td.saldo), 0)
    FROM fondos_bancos f
         LEFT JOIN (fondos_bancos_lineas l
                    JOIN transacciones t ON l.transaccion = t.id
                    JOIN tipos_documento td ON t.tipo_documento = td.id)
           ON l.fondo_bancos = f.id AND NOT t.anulado AND t.fecha_emision BETWEEN $1 AND $2
    GROUP BY f.id
$$;

CREATE OR REPLACE FUNCTION saldos_fondos_bancos(al date)
RETURNS TABLE (fondo_bancos integer, saldo numeric, saldo_dolares numeric)
LANGUAGE sql STABLE AS $$
    SELECT fondo_bancos, saldo, saldo_dolares FROM movimiento_fondos_bancos('-infinity'::date, $1)
$$;

-- The movements of the funds of one contact, in each fund's currency, with a running balance.
CREATE OR REPLACE FUNCTION movimiento_fondos_bancos_contacto(del date, al date, contacto integer)
RETURNS TABLE (fondo text, nombre_fondo text, moneda text, fecha date, documento text, descripcion text,
               debe numeric, haber numeric, saldo numeric)
LANGUAGE sql STABLE AS $$
    SELECT f.codigo, f.nombre, m.abreviatura::text, t.fecha_emision,
           td.abreviatura || ' ' || coalesce(t.numero, ''),
           descripcion_transaccion(t.nombre, coalesce(l.observaciones, t.concepto)),
           CASE WHEN td.saldo > 0 THEN x.monto ELSE 0 END,
           CASE WHEN td.saldo < 0 THEN x.monto ELSE 0 END,
           coalesce((SELECT CASE WHEN f.moneda = 2 THEN s.saldo_dolares ELSE s.saldo END
                     FROM saldos_fondos_bancos($1 - 1) s WHERE s.fondo_bancos = f.id), 0)
             + sum(x.monto * td.saldo) OVER (PARTITION BY f.id ORDER BY t.fecha_emision, t.id, l.id)
    FROM fondos_bancos f
         JOIN monedas m ON f.moneda = m.id
         JOIN fondos_bancos_lineas l ON l.fondo_bancos = f.id
         JOIN transacciones t ON l.transaccion = t.id
         JOIN tipos_documento td ON t.tipo_documento = td.id
         CROSS JOIN LATERAL (SELECT CASE WHEN f.moneda = 2 THEN l.monto_dolares ELSE l.monto END AS monto) x
    WHERE f.contacto = $3 AND NOT t.anulado AND t.fecha_emision BETWEEN $1 AND $2
    ORDER BY f.codigo, t.fecha_emision, t.id, l.id
$$;

-- Transactions not yet assigned, wholly or in part, to a fund.
CREATE VIEW transacciones_sin_fondo AS
    SELECT t.id, t.fecha_emision, td.abreviatura || ' ' || coalesce(t.numero, '') AS documento,
           b.abreviatura || ' ' || cb.numero AS cuenta, descripcion_transaccion(t.nombre, t.concepto) AS descripcion,
           t.monto, t.monto - coalesce(a.asignado, 0) AS por_asignar, t.id::text AS hyperlink
    FROM transacciones t
         JOIN tipos_documento td ON t.tipo_documento = td.id
         JOIN cuentas_bancarias cb ON t.cuenta_bancaria = cb.id
         JOIN bancos b ON cb.banco = b.id
         LEFT JOIN (SELECT transaccion, sum(CASE WHEN c.moneda = 2 THEN l.monto_dolares ELSE l.monto END) AS asignado
                    FROM fondos_bancos_lineas l
                         JOIN transacciones tt ON l.transaccion = tt.id
                         JOIN cuentas_bancarias c ON tt.cuenta_bancaria = c.id
                    GROUP BY transaccion) a ON a.transaccion = t.id
    WHERE NOT t.anulado AND t.monto - coalesce(a.asignado, 0) <> 0;

-- Foreign keys ---------------------------------------------------------------------------------
ALTER TABLE cuentas_bancarias ADD FOREIGN KEY (banco) REFERENCES bancos (id),
    ADD FOREIGN KEY (moneda) REFERENCES monedas (id);
ALTER TABLE asociaciones_cuentas_bancarias ADD FOREIGN KEY (cuenta_bancaria) REFERENCES cuentas_bancarias (id) ON DELETE CASCADE;
ALTER TABLE transacciones ADD FOREIGN KEY (cuenta_bancaria) REFERENCES cuentas_bancarias (id),
    ADD FOREIGN KEY (categoria) REFERENCES categorias_transacciones (id),
    ADD FOREIGN KEY (tipo_documento) REFERENCES tipos_documento (id);
ALTER TABLE lineas_partidas_transacciones ADD FOREIGN KEY (padre) REFERENCES transacciones (id) ON DELETE CASCADE;
ALTER TABLE transacciones_proyectos ADD FOREIGN KEY (transaccion) REFERENCES transacciones (id) ON DELETE CASCADE,
    ADD FOREIGN KEY (proyecto) REFERENCES proyectos (id);
ALTER TABLE transacciones_recibos_cuenta_ajena ADD FOREIGN KEY (transaccion) REFERENCES transacciones (id) ON DELETE CASCADE;
ALTER TABLE transacciones_prestamos_terceros ADD FOREIGN KEY (transaccion) REFERENCES transacciones (id) ON DELETE CASCADE;
ALTER TABLE transacciones_prestamos_terceros_recibos ADD FOREIGN KEY (transaccion) REFERENCES transacciones (id) ON DELETE CASCADE;
ALTER TABLE lineas_cheques ADD FOREIGN KEY (cheque) REFERENCES transacciones (id) ON DELETE CASCADE;
ALTER TABLE fondos_bancos ADD FOREIGN KEY (moneda) REFERENCES monedas (id);
ALTER TABLE fondos_bancos_lineas ADD FOREIGN KEY (fondo_bancos) REFERENCES fondos_bancos (id),
    ADD FOREIGN KEY (transaccion) REFERENCES transacciones (id) ON DELETE CASCADE;

-- Every document a transaction can pay or collect, with its pending amount: tipo_linea is the
-- name EditarLineasTransacciones gives it, tipo_busqueda the one BusquedaAuxiliar gives it, saldo
-- +1 for documents collected by deposits and credits, -1 for those paid by cheques and debits.
CREATE VIEW documentos_transacciones AS
    SELECT d.*, coalesce(a.asociado, 0) AS asociado, d.total - coalesce(a.asociado, 0) AS por_asociar
    FROM (
        SELECT 'Compra'::text AS tipo_linea, CASE WHEN c.es_compra THEN 'Compra' ELSE 'Gasto' END::text AS tipo_busqueda,
               c.id AS id_doc, c.fecha_emision AS fecha, concat_ws('-', nullif(c.serie, ''), c.numero)::text AS numero,
               c.nombre::text AS nombre, coalesce(c.monto, 0) AS total, c.usuario::text AS usuario, -1 AS saldo, c.anulado
        FROM compras c
        UNION ALL
        SELECT 'Venta', 'Venta', v.id, v.fecha_emision, concat_ws('-', nullif(v.serie, ''), v.numero), v.nombre,
               CASE WHEN v.es_dolarizada THEN coalesce(v.monto_dolares, 0) ELSE coalesce(v.monto, 0) END, v.usuario, 1, v.anulado
        FROM ventas v
        UNION ALL
        SELECT 'Recibo', 'Recibo Caja', r.id, r.emision, r.numero, nombre_cliente(ct.nombres, ct.apellidos, NULL),
               coalesce(r.monto, 0) - coalesce(r.descuento, 0), r.usuario, 1, false
        FROM recibos_caja r LEFT JOIN contactos ct ON r.cliente = ct.id
        UNION ALL
        SELECT 'Compra en dólares', 'Compra en dólares', c.id, c.fecha_emision, concat_ws('-', nullif(c.serie, ''), c.numero),
               c.nombre, coalesce(c.monto, 0), c.usuario, -1, c.anulado
        FROM compras_dolares c
        UNION ALL
        SELECT 'Boleta de Pago de Sueldo', 'Boleta de Pago de Sueldo', b.id, b.fecha_emision,
               concat_ws('-', nullif(b.serie, ''), b.numero), b.nombre, coalesce(b.monto_pago, 0), b.usuario, -1, b.anulado
        FROM boletas_sueldos b
        UNION ALL
        SELECT 'Anticipo de Sueldo', 'Anticipo de Sueldo', b.id, b.fecha_emision, concat_ws('-', nullif(b.serie, ''), b.numero),
               nombre_cliente(ct.nombres, ct.apellidos, NULL), coalesce(b.monto, 0), b.usuario, -1, false
        FROM boletas_sueldos_anticipos b LEFT JOIN contactos ct ON b.empleado = ct.id
        UNION ALL
        SELECT 'Préstamo a Empleado', 'Préstamo a Empleado', p.id, p.fecha_emision, p.numero,
               nombre_cliente(ct.nombres, ct.apellidos, NULL), coalesce(p.monto, 0), p.usuario, -1, false
        FROM prestamos_terceros p LEFT JOIN contactos ct ON p.contacto = ct.id
        UNION ALL
        SELECT 'Recibo de Préstamo a Empleado', 'Recibo de Préstamo a Empleado', r.id, r.fecha_emision, r.numero,
               nombre_cliente(ct.nombres, ct.apellidos, NULL), coalesce(r.monto, 0), r.usuario, 1, false
        FROM prestamos_terceros_recibos r LEFT JOIN contactos ct ON r.contacto = ct.id
        UNION ALL
        SELECT 'Recibo Cuenta Ajena', 'Recibo Cuenta Ajena', r.id, r.fecha_emision, concat_ws('-', nullif(r.serie, ''), r.numero),
               r.nombre, coalesce(r.monto, 0), r.usuario, 1, r.anulado
        FROM recibos r
    ) d
    LEFT JOIN (SELECT tipo_linea, id_doc, sum(monto) AS asociado FROM transacciones_asociaciones GROUP BY 1, 2) a
      ON a.tipo_linea = d.tipo_linea AND a.id_doc = d.id_doc;

-- Projects ---------------------------------------------------------------------------------------

-- Order of the cost headings. RubrosProyectos moves a heading up or down by writing orden +/- 1
-- alone, so the heading that held that place takes the one left free; a new heading goes last and
-- a deleted one closes its gap. NINGUNO (0) stays out of the numbering.
CREATE OR REPLACE FUNCTION rubros_proyectos_orden() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    IF TG_OP = 'INSERT' THEN
        IF NEW.orden IS NULL THEN
            NEW.orden := coalesce((SELECT max(orden) FROM rubros_proyectos WHERE id > 0), 0) + 1;
        END IF;
        RETURN NEW;
    ELSIF TG_OP = 'UPDATE' THEN
        IF pg_trigger_depth() = 1 AND NEW.id > 0 AND NEW.orden IS DISTINCT FROM OLD.orden THEN
            UPDATE rubros_proyectos SET orden = OLD.orden WHERE orden = NEW.orden AND id <> NEW.id AND id > 0;
        END IF;
        RETURN NEW;
    ELSE
        IF pg_trigger_depth() = 1 AND OLD.id > 0 THEN
            UPDATE rubros_proyectos SET orden = orden - 1 WHERE orden > OLD.orden AND id > 0;
        END IF;
        RETURN OLD;
    END IF;
END $$;
CREATE TRIGGER rubros_proyectos_orden_nuevo BEFORE INSERT ON rubros_proyectos
    FOR EACH ROW EXECUTE FUNCTION rubros_proyectos_orden();
CREATE TRIGGER rubros_proyectos_orden_cambio AFTER UPDATE OF orden OR DELETE ON rubros_proyectos
    FOR EACH ROW EXECUTE FUNCTION rubros_proyectos_orden();

-- The reference types (TipoReferencia) that work-sheet codes belong to, where no area made them.
CREATE TABLE IF NOT EXISTS referencias.tipos (
    id serial PRIMARY KEY, codigo text, descripcion text, singular_codigos text, plural_codigos text,
    singular_unidades text, plural_unidades text, menu_codigos text, menu_unidades text,
    fem_codigos boolean DEFAULT false, fem_unidades boolean DEFAULT false, tiene_unidades boolean DEFAULT false);

-- Projects with their client's name and what their contracts add up to. p_todos false leaves out
-- the closed ones; a range keeps the projects that were open at some point of it.
CREATE OR REPLACE FUNCTION lista_proyectos(p_todos boolean, p_del date DEFAULT NULL, p_al date DEFAULT NULL)
RETURNS TABLE (id integer, codigo varchar, descripcion varchar, cliente text, id_cliente integer,
               fecha_inicio date, fecha_estimada_fin date, fecha_vence date, fecha_fin date, fecha_fin_trabajo date,
               siguiente integer, vehiculo integer, vendedor integer, supervisor integer, contratado numeric)
LANGUAGE sql STABLE AS $$
    SELECT p.id, p.codigo, p.descripcion, nombre_cliente(c.nombres, c.apellidos, NULL), p.cliente,
           p.fecha_inicio, p.fecha_estimada_fin, p.fecha_vence, p.fecha_fin, p.fecha_fin_trabajo,
           p.siguiente, p.vehiculo, p.vendedor, p.supervisor,
           coalesce((SELECT sum(ct.monto) FROM contratos ct WHERE ct.proyecto = p.id), 0)
    FROM proyectos p
         LEFT JOIN contactos c ON p.cliente = c.id
    WHERE (p_todos OR p.fecha_fin IS NULL)
      AND (p_al IS NULL OR p.fecha_inicio IS NULL OR p.fecha_inicio <= p_al)
      AND (p_del IS NULL OR p.fecha_fin IS NULL OR p.fecha_fin >= p_del)
    ORDER BY p.codigo
$$;

-- A copy of a project under a new code, description and dates, with its budget and its contracts
-- (without their sales); the original points to the copy as its next project.
CREATE OR REPLACE FUNCTION duplicar_proyecto(p_id integer, p_codigo varchar, p_descripcion varchar, p_inicio date, p_vence date)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE
    nuevo integer;
    ct record;
    nuevo_contrato integer;
BEGIN
    IF coalesce(trim(p_codigo), '') = '' THEN
        RAISE EXCEPTION 'Debe indicar el código del nuevo proyecto.' USING ERRCODE = 'Q3001';
    END IF;
    INSERT INTO proyectos (codigo, descripcion, cliente, vendedor, supervisor, vehiculo, nombre_contacto, datos_contacto,
                           datos_aseguradora, recorrido, notas, fecha_inicio, fecha_estimada_fin, fecha_vence,
                           comision_presupuesto, utilidad_presupuesto, iva_presupuesto, isr_presupuesto, fijos_presupuesto,
                           precio_presupuesto, comision_vendedor, comision_supervisor)
    SELECT p_codigo, coalesce(p_descripcion, descripcion), cliente, vendedor, supervisor, vehiculo, nombre_contacto, datos_contacto,
           datos_aseguradora, recorrido, notas, p_inicio,
           CASE WHEN fecha_estimada_fin IS NOT NULL AND fecha_inicio IS NOT NULL THEN p_inicio + (fecha_estimada_fin - fecha_inicio) END,
           p_vence, comision_presupuesto, utilidad_presupuesto, iva_presupuesto, isr_presupuesto, fijos_presupuesto,
           precio_presupuesto, comision_vendedor, comision_supervisor
    FROM proyectos WHERE id = p_id
    RETURNING id INTO nuevo;
    IF nuevo IS NULL THEN
        RAISE EXCEPTION 'No existe el proyecto %.', p_id USING ERRCODE = 'Q3002';
    END IF;
    INSERT INTO lineas_presupuestos_proyecto (proyecto, rubro, fecha, descripcion, producto_materiales, categoria_servicios,
                                              categoria_gastos, cantidad, costo)
    SELECT nuevo, rubro, fecha, descripcion, producto_materiales, categoria_servicios, categoria_gastos, cantidad, costo
    FROM lineas_presupuestos_proyecto WHERE proyecto = p_id;
    FOR ct IN SELECT * FROM contratos WHERE proyecto = p_id ORDER BY id LOOP
        INSERT INTO contratos (proyecto, numero, fecha_emision, descripcion, iva, monto, monto_descontado, descuento_aplicado)
        VALUES (nuevo, ct.numero, p_inicio + coalesce(ct.fecha_emision - (SELECT fecha_inicio FROM proyectos WHERE id = p_id), 0),
                ct.descripcion, ct.iva, ct.monto, ct.monto_descontado, ct.descuento_aplicado)
        RETURNING id INTO nuevo_contrato;
        INSERT INTO contratos_detalle (contrato, producto, cantidad, descripcion, monto, monto_descontado)
        SELECT nuevo_contrato, producto, cantidad, descripcion, monto, monto_descontado FROM contratos_detalle WHERE contrato = ct.id;
        INSERT INTO contratos_impresion (contrato, orden, cantidad, codigo, descripcion, monto, monto_descontado)
        SELECT nuevo_contrato, orden, cantidad, codigo, descripcion, monto, monto_descontado FROM contratos_impresion WHERE contrato = ct.id;
    END LOOP;
    UPDATE proyectos SET siguiente = nuevo WHERE id = p_id;
    RETURN nuevo;
END
$$;

-- Links a deposit to the pending sales of the contracts of the projects it was split into: each
-- project's sales, oldest contract first, take what the transaction assigned to that project, and
-- never more than the transaction still has to link.
CREATE OR REPLACE FUNCTION cobrar_contratos_proyecto(p_transaccion integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE
    t record;
    libre numeric;
    pr record;
    v record;
    disponible numeric;
    monto numeric;
    enlaces integer := 0;
BEGIN
    SELECT tr.*, td.saldo INTO t FROM transacciones tr JOIN tipos_documento td ON tr.tipo_documento = td.id WHERE tr.id = p_transaccion;
    IF NOT FOUND THEN
        RAISE EXCEPTION 'No existe la transacción %.', p_transaccion USING ERRCODE = 'Q3003';
    END IF;
    IF t.saldo <= 0 THEN
        RAISE EXCEPTION 'Solo los depósitos y créditos cobran contratos.' USING ERRCODE = 'Q3004';
    END IF;
    IF NOT EXISTS (SELECT 1 FROM transacciones_proyectos WHERE transaccion = p_transaccion) THEN
        RAISE EXCEPTION 'Reparta primero la transacción en proyectos.' USING ERRCODE = 'Q3005';
    END IF;
    libre := t.monto - coalesce((SELECT sum(a.monto) FROM transacciones_asociaciones a WHERE a.transaccion = p_transaccion), 0);
    FOR pr IN SELECT proyecto, sum(tp.monto) AS monto FROM transacciones_proyectos tp
              WHERE tp.transaccion = p_transaccion GROUP BY proyecto ORDER BY proyecto LOOP
        disponible := pr.monto - coalesce((SELECT sum(tv.monto) FROM transacciones_ventas tv JOIN contratos c ON c.venta = tv.venta
                                             WHERE tv.transaccion = p_transaccion AND c.proyecto = pr.proyecto), 0);
        FOR v IN SELECT d.id_doc, d.por_asociar FROM contratos c
                 JOIN documentos_transacciones d ON d.tipo_linea = 'Venta' AND d.id_doc = c.venta
                 WHERE c.proyecto = pr.proyecto AND NOT d.anulado AND d.por_asociar > 0
                 ORDER BY c.fecha_emision, c.id LOOP
            EXIT WHEN disponible <= 0 OR libre <= 0;
            monto := least(v.por_asociar, disponible, libre);
            INSERT INTO transacciones_ventas (transaccion, venta, monto) VALUES (p_transaccion, v.id_doc, monto);
            disponible := disponible - monto;
            libre := libre - monto;
            enlaces := enlaces + 1;
        END LOOP;
    END LOOP;
    RETURN enlaces;
END
$$;

-- A document picked to be linked to a transaction (EditarLineasTransaccion): its id, its
-- tipos_documento id (NULL where its kind has none), the name of its kind as the classes give it
-- (IAsociableConTransaccion.tipodoc_nombre) and the amount it still has to link.
CREATE TYPE asociable_transaccion AS (doc integer, tipodoc integer, tipodoc_nombre text, por_asociar numeric);

-- The kind of link (transacciones_asociaciones.tipo_linea) of a document named by its kind name,
-- or, where the name says nothing (a sale or purchase under its document name), by its type.
CREATE OR REPLACE FUNCTION tipo_linea_asociable(p_tipodoc integer, p_nombre text) RETURNS text
LANGUAGE sql IMMUTABLE AS $$
    SELECT CASE
        WHEN p_nombre IN ('Compra', 'Gasto') THEN 'Compra'
        WHEN p_nombre = 'Recibo de Caja' THEN 'Recibo'
        WHEN p_nombre IN ('Recibo', 'Recibo Cuenta Ajena') THEN 'Recibo Cuenta Ajena'
        WHEN p_nombre IN ('Venta', 'Compra en dólares', 'Boleta de Pago de Sueldo', 'Anticipo de Sueldo',
                          'Préstamo a Empleado', 'Recibo de Préstamo a Empleado') THEN p_nombre
        WHEN p_tipodoc IN (3, 4, 14, 21) THEN 'Compra'
        WHEN p_tipodoc IN (1, 2, 30, 31) THEN 'Venta'
        WHEN p_tipodoc = 19 THEN 'Compra en dólares'
        WHEN p_tipodoc = 24 THEN 'Boleta de Pago de Sueldo'
    END
$$;

-- Links a transaction to the documents picked for it, in the order given, as
-- EditarLineasTransacciones does one by one: each document takes what it still has to link, but
-- no more than the transaction still has free, which shrinks with each link; when the transaction
-- has nothing free to begin with, each document takes its whole pending amount. A link changes the
-- transaction and the document, so both months must be open. Returns the links written.
CREATE OR REPLACE FUNCTION asociar_con_transaccion(p_transaccion integer, p_docs asociable_transaccion[])
RETURNS TABLE (id integer, tipo_linea text, id_doc integer, monto numeric) LANGUAGE plpgsql AS $$
DECLARE
    t record;
    a asociable_transaccion;
    d record;
    tipo text;
    libre numeric;
    todo boolean;
    cantidad numeric;
    nuevo integer;
BEGIN
    SELECT tr.* INTO t FROM transacciones tr WHERE tr.id = p_transaccion;
    IF NOT FOUND THEN
        RAISE EXCEPTION 'No existe la transacción %.', p_transaccion USING ERRCODE = 'Q3003';
    END IF;
    IF NOT EXISTS (SELECT 1 FROM meses_abiertos m WHERE m.annio = extract(year FROM coalesce(t.fecha_contable, t.fecha_emision))
                      AND m.mes = extract(month FROM coalesce(t.fecha_contable, t.fecha_emision))) THEN
        RAISE EXCEPTION 'El mes contable está cerrado, no se pueden modificar sus documentos.' USING ERRCODE = 'Q3006';
    END IF;
    libre := t.monto - coalesce((SELECT sum(x.monto) FROM transacciones_asociaciones x WHERE x.transaccion = p_transaccion), 0);
    todo := libre = 0;
    FOREACH a IN ARRAY coalesce(p_docs, '{}') LOOP
        tipo := tipo_linea_asociable(a.tipodoc, a.tipodoc_nombre);
        SELECT dt.fecha, dt.por_asociar INTO d FROM documentos_transacciones dt
        WHERE dt.tipo_linea = tipo AND dt.id_doc = a.doc;
        IF NOT FOUND THEN
            RAISE EXCEPTION 'No existe el documento % %.', coalesce(a.tipodoc_nombre, ''), a.doc USING ERRCODE = 'Q3007';
        END IF;
        IF NOT EXISTS (SELECT 1 FROM meses_abiertos m WHERE m.annio = extract(year FROM d.fecha) AND m.mes = extract(month FROM d.fecha)) THEN
            RAISE EXCEPTION 'El mes contable está cerrado, no se pueden modificar sus documentos.' USING ERRCODE = 'Q3006';
        END IF;
        cantidad := least(coalesce(a.por_asociar, d.por_asociar), d.por_asociar);
        IF NOT todo THEN
            cantidad := least(cantidad, libre);
        END IF;
        CONTINUE WHEN cantidad <= 0;
        CASE tipo
            WHEN 'Compra' THEN
                INSERT INTO transacciones_compras (transaccion, compra, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_compras.id INTO nuevo;
            WHEN 'Venta' THEN
                INSERT INTO transacciones_ventas (transaccion, venta, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_ventas.id INTO nuevo;
            WHEN 'Recibo' THEN
                INSERT INTO transacciones_recibos (transaccion, recibo, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_recibos.id INTO nuevo;
            WHEN 'Compra en dólares' THEN
                INSERT INTO transacciones_compras_dolares (transaccion, compra, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_compras_dolares.id INTO nuevo;
            WHEN 'Boleta de Pago de Sueldo' THEN
                INSERT INTO transacciones_boletas_sueldos (transaccion, boleta_sueldo, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_boletas_sueldos.id INTO nuevo;
            WHEN 'Anticipo de Sueldo' THEN
                INSERT INTO transacciones_boletas_sueldos_anticipos (transaccion, boleta_sueldo_anticipo, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_boletas_sueldos_anticipos.id INTO nuevo;
            WHEN 'Préstamo a Empleado' THEN
                INSERT INTO transacciones_prestamos_terceros (transaccion, prestamo_terceros, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_prestamos_terceros.id INTO nuevo;
            WHEN 'Recibo de Préstamo a Empleado' THEN
                INSERT INTO transacciones_prestamos_terceros_recibos (transaccion, recibo, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_prestamos_terceros_recibos.id INTO nuevo;
            WHEN 'Recibo Cuenta Ajena' THEN
                INSERT INTO transacciones_recibos_cuenta_ajena (transaccion, recibo, monto) VALUES (p_transaccion, a.doc, cantidad) RETURNING transacciones_recibos_cuenta_ajena.id INTO nuevo;
        END CASE;
        IF NOT todo THEN
            libre := libre - cantidad;
        END IF;
        id := nuevo; tipo_linea := tipo; id_doc := a.doc; monto := cantidad;
        RETURN NEXT;
    END LOOP;
END
$$;

-- Links a deposit to the pending sales of the contracts of the projects of the clients given, oldest
-- contract first, and assigns what each sale takes to the sale's project (transacciones_proyectos),
-- never more than the transaction still has free to link and to assign to projects. Returns the
-- number of sales linked.
CREATE OR REPLACE FUNCTION cobrar_contratos_clientes(p_transaccion integer, p_clientes integer[])
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE
    t record;
    libre numeric;
    v record;
    cantidad numeric;
    enlaces integer := 0;
BEGIN
    SELECT tr.*, td.saldo INTO t FROM transacciones tr JOIN tipos_documento td ON tr.tipo_documento = td.id WHERE tr.id = p_transaccion;
    IF NOT FOUND THEN
        RAISE EXCEPTION 'No existe la transacción %.', p_transaccion USING ERRCODE = 'Q3003';
    END IF;
    IF t.saldo <= 0 THEN
        RAISE EXCEPTION 'Solo los depósitos y créditos cobran contratos.' USING ERRCODE = 'Q3004';
    END IF;
    libre := least(t.monto - coalesce((SELECT sum(a.monto) FROM transacciones_asociaciones a WHERE a.transaccion = p_transaccion), 0),
                   t.monto - coalesce((SELECT sum(tp.monto) FROM transacciones_proyectos tp WHERE tp.transaccion = p_transaccion), 0));
    FOR v IN SELECT d.id_doc, d.por_asociar, c.proyecto FROM contratos c
             JOIN proyectos p ON p.id = c.proyecto
             JOIN documentos_transacciones d ON d.tipo_linea = 'Venta' AND d.id_doc = c.venta
             WHERE p.cliente = ANY (p_clientes) AND NOT d.anulado AND d.por_asociar > 0
             ORDER BY c.fecha_emision, c.id LOOP
        EXIT WHEN libre <= 0;
        cantidad := least(v.por_asociar, libre);
        INSERT INTO transacciones_ventas (transaccion, venta, monto) VALUES (p_transaccion, v.id_doc, cantidad);
        UPDATE transacciones_proyectos SET monto = monto + cantidad WHERE transaccion = p_transaccion AND proyecto = v.proyecto;
        IF NOT FOUND THEN
            INSERT INTO transacciones_proyectos (transaccion, proyecto, monto) VALUES (p_transaccion, v.proyecto, cantidad);
        END IF;
        libre := libre - cantidad;
        enlaces := enlaces + 1;
    END LOOP;
    RETURN enlaces;
END
$$;

-- Undoes the collection of contracts on a transaction: its links to the sales of contracts and its
-- assignment to projects go. Returns the number of sale links taken off.
CREATE OR REPLACE FUNCTION eliminar_asociados_proyectos_transaccion(p_transaccion integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE
    quitados integer;
BEGIN
    DELETE FROM transacciones_ventas tv WHERE tv.transaccion = p_transaccion
        AND EXISTS (SELECT 1 FROM contratos c WHERE c.venta = tv.venta);
    GET DIAGNOSTICS quitados = ROW_COUNT;
    DELETE FROM transacciones_proyectos WHERE transaccion = p_transaccion;
    RETURN quitados;
END
$$;

-- Codes of reference (referencias.codigos) linked to a project, with the names of their units.
CREATE OR REPLACE FUNCTION referencias.codigos_proyecto(p_proyecto integer)
RETURNS TABLE (id integer, codigo text, descripcion text, desactivado boolean, encargado integer, id_tipo integer,
               plural_unidades text, singular_unidades text)
LANGUAGE plpgsql STABLE AS $$
BEGIN
    RETURN QUERY
    SELECT c.id, c.codigo, coalesce(c.descripcion, ''), c.desactivado, coalesce(c.encargado, 0), c.tipo,
           CASE WHEN t.tiene_unidades THEN t.plural_unidades END, CASE WHEN t.tiene_unidades THEN t.singular_unidades END
    FROM referencias.proyectos_codigos pc
         JOIN referencias.codigos c ON pc.codigo = c.id
         LEFT JOIN referencias.tipos t ON c.tipo = t.id
    WHERE pc.proyecto = p_proyecto
    ORDER BY c.codigo;
END
$$;

-- The share of each accounting document assigned to each project: monto over the document's own
-- amount, by which its journal lines are split in the project accounting reports.
CREATE VIEW proyectos_documentos AS
    SELECT x.tabla, x.documento, x.proyecto, x.monto,
           CASE WHEN coalesce(x.total, 0) = 0 THEN 1 ELSE x.monto / x.total END AS proporcion
    FROM (
        SELECT 'polizas'::text AS tabla, a.poliza AS documento, a.proyecto, sum(a.monto) AS monto, max(d.monto) AS total
        FROM polizas_proyectos a JOIN polizas d ON d.id = a.poliza GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'compras', a.compra, a.proyecto, sum(a.monto), max(d.monto) FROM lineas_gastos a JOIN compras d ON d.id = a.compra GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'notas_compras', a.nota_compra, a.proyecto, sum(a.monto), max(d.monto) FROM notas_compras_proyectos a JOIN notas_compras d ON d.id = a.nota_compra GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'ventas', a.venta, a.proyecto, sum(a.monto), max(d.monto) FROM lineas_ventas_proyectos a JOIN ventas d ON d.id = a.venta GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'notas_ventas', a.nota_venta, a.proyecto, sum(a.monto), max(d.monto) FROM notas_ventas_proyectos a JOIN notas_ventas d ON d.id = a.nota_venta GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'retenciones', a.retencion, a.proyecto, sum(a.monto), max(d.monto) FROM retenciones_proyectos a JOIN retenciones d ON d.id = a.retencion GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'boletas_sueldos', a.boleta_sueldo, a.proyecto, sum(a.monto), max(d.monto) FROM boletas_sueldos_proyectos a JOIN boletas_sueldos d ON d.id = a.boleta_sueldo GROUP BY 1, 2, 3
        UNION ALL
        SELECT 'transacciones', a.transaccion, a.proyecto, sum(a.monto), max(d.monto) FROM transacciones_proyectos a JOIN transacciones d ON d.id = a.transaccion GROUP BY 1, 2, 3
    ) x;

-- A project's documents between two dates, as HistorialProyecto lists them: each document split
-- across projects (its *_proyectos lines; lineas_gastos for purchases and expenses) with its own
-- amount and the part assigned to this project. tipo is the text the document's class reports,
-- tipo_documento the type that opens it. Pay slips only when p_sueldos is true; annulled
-- documents are left out.
CREATE FUNCTION historial_proyecto(p_proyecto integer, p_del date, p_al date, p_sueldos boolean)
RETURNS TABLE (id_documento integer, fecha date, tipo text, tipo_documento integer, serie text, numero text,
               rubro text, monto_documento numeric, asignado_proyecto numeric)
LANGUAGE sql STABLE AS $$
    SELECT x.id, x.fecha_emision,
           CASE x.tabla
               WHEN 'ventas' THEN 'Venta'
               WHEN 'compras' THEN CASE WHEN coalesce(x.es_compra, true) THEN 'Compra'
                                        WHEN x.tipo_documento = 21 THEN 'Factura Especial' ELSE 'Gasto' END
               WHEN 'notas_ventas' THEN 'Nota de Crédito'
               WHEN 'notas_compras' THEN CASE WHEN x.tipo_documento = 13 THEN 'Nota de Débito Proveedor'
                                              ELSE 'Nota de Crédito Proveedor' END
               WHEN 'boletas_sueldos' THEN 'Boleta de Pago de Sueldo'
               WHEN 'polizas' THEN 'Póliza'
               WHEN 'recibos' THEN 'Recibo'
               ELSE td.nombre::text
           END,
           x.tipo_documento, x.serie::text, x.numero::text, r.nombre::text, x.monto, x.asignado
    FROM (
        SELECT 'ventas'::text AS tabla, d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto,
               d.monto, d.anulado, NULL::boolean AS es_compra, a.asignado
        FROM (SELECT venta AS doc, sum(monto) AS asignado FROM lineas_ventas_proyectos WHERE proyecto = p_proyecto GROUP BY venta) a
             JOIN ventas d ON d.id = a.doc
        UNION ALL
        SELECT 'compras', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, d.es_compra, a.asignado
        FROM (SELECT compra AS doc, sum(monto) AS asignado FROM lineas_gastos WHERE proyecto = p_proyecto GROUP BY compra) a
             JOIN compras d ON d.id = a.doc
        UNION ALL
        SELECT 'notas_ventas', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT nota_venta AS doc, sum(monto) AS asignado FROM notas_ventas_proyectos WHERE proyecto = p_proyecto GROUP BY nota_venta) a
             JOIN notas_ventas d ON d.id = a.doc
        UNION ALL
        SELECT 'notas_compras', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT nota_compra AS doc, sum(monto) AS asignado FROM notas_compras_proyectos WHERE proyecto = p_proyecto GROUP BY nota_compra) a
             JOIN notas_compras d ON d.id = a.doc
        UNION ALL
        SELECT 'retenciones', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT retencion AS doc, sum(monto) AS asignado FROM retenciones_proyectos WHERE proyecto = p_proyecto GROUP BY retencion) a
             JOIN retenciones d ON d.id = a.doc
        UNION ALL
        SELECT 'boletas_sueldos', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT boleta_sueldo AS doc, sum(monto) AS asignado FROM boletas_sueldos_proyectos WHERE proyecto = p_proyecto GROUP BY boleta_sueldo) a
             JOIN boletas_sueldos d ON d.id = a.doc
        WHERE p_sueldos
        UNION ALL
        SELECT 'polizas', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT poliza AS doc, sum(monto) AS asignado FROM polizas_proyectos WHERE proyecto = p_proyecto GROUP BY poliza) a
             JOIN polizas d ON d.id = a.doc
        UNION ALL
        SELECT 'transacciones', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT transaccion AS doc, sum(monto) AS asignado FROM transacciones_proyectos WHERE proyecto = p_proyecto GROUP BY transaccion) a
             JOIN transacciones d ON d.id = a.doc
        UNION ALL
        SELECT 'recibos', d.id, d.fecha_emision, d.tipo_documento, d.serie, d.numero, d.rubro_proyecto, d.monto, d.anulado, NULL, a.asignado
        FROM (SELECT recibo AS doc, sum(monto) AS asignado FROM recibos_proyectos WHERE proyecto = p_proyecto GROUP BY recibo) a
             JOIN recibos d ON d.id = a.doc
    ) x
         LEFT JOIN tipos_documento td ON td.id = x.tipo_documento
         LEFT JOIN rubros_proyectos r ON r.id = x.rubro_proyecto
    WHERE NOT coalesce(x.anulado, false) AND x.fecha_emision BETWEEN p_del AND p_al
$$;

-- Project accounting: the journal lines of the documents assigned to the given projects, each
-- weighted by the share assigned to them. The views they read are made in the conta file, which
-- loads after this one, so the bodies are checked when they run.
SET check_function_bodies = false;

CREATE OR REPLACE FUNCTION conta.proyectos_movimientos(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (id integer, padre integer, tabla text, tipo_documento integer, fecha date, serie varchar, numero varchar,
               nombre varchar, concepto varchar, descripcion text, cuenta_contable integer, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT l.id, l.padre, l.tabla, l.tipo_documento, l.fecha, l.serie, l.numero, l.nombre, l.concepto, l.descripcion,
           l.cuenta_contable, round(l.debe * p.proporcion, 2), round(l.haber * p.proporcion, 2)
    FROM lineas_documentos l
         JOIN (SELECT tabla, documento, sum(proporcion) AS proporcion FROM proyectos_documentos
               WHERE proyecto = ANY (p_proyectos) GROUP BY tabla, documento) p
           ON p.tabla = l.tabla AND p.documento = l.padre
    WHERE NOT l.anulado AND l.fecha BETWEEN p_del AND p_al
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_balance_saldos(p_proyectos integer[], p_al date)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT c.id, c.codigo, c.nombre, greatest(sum(m.debe) - sum(m.haber), 0), greatest(sum(m.haber) - sum(m.debe), 0)
    FROM conta.proyectos_movimientos(p_proyectos, date_trunc('year', p_al)::date, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
    GROUP BY c.id, c.codigo, c.nombre
    HAVING sum(m.debe) <> sum(m.haber)
    ORDER BY c.codigo
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_mayor_general(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, saldo_inicial numeric, debe numeric, haber numeric, saldo_final numeric)
LANGUAGE sql STABLE AS $$
    SELECT c.id, c.codigo, c.nombre,
           coalesce(sum(m.debe - m.haber) FILTER (WHERE m.fecha < p_del), 0),
           coalesce(sum(m.debe) FILTER (WHERE m.fecha >= p_del), 0),
           coalesce(sum(m.haber) FILTER (WHERE m.fecha >= p_del), 0),
           coalesce(sum(m.debe - m.haber), 0)
    FROM conta.proyectos_movimientos(p_proyectos, date_trunc('year', p_del)::date, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
    GROUP BY c.id, c.codigo, c.nombre
    ORDER BY c.codigo
$$;

-- One line per journal line, with the running balance of its account and the link "tipo,id" that
-- opens the document (the report's "hyperlink" column).
CREATE OR REPLACE FUNCTION conta.proyectos_mayor_general_detallado(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (id_cuenta integer, codigo varchar, cuenta varchar, fecha date, documento text, descripcion text,
               debe numeric, haber numeric, saldo numeric, hyperlink text)
LANGUAGE sql STABLE AS $$
    SELECT c.id, c.codigo, c.nombre, m.fecha, concat_ws(' ', td.abreviatura, m.numero),
           coalesce(nullif(m.descripcion, ''), nullif(m.concepto, ''), m.nombre)::text, m.debe, m.haber,
           sum(m.debe - m.haber) OVER (PARTITION BY c.id ORDER BY m.fecha, m.numero, m.id),
           m.tipo_documento || ',' || m.padre
    FROM conta.proyectos_movimientos(p_proyectos, p_del, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
         LEFT JOIN tipos_documento td ON td.id = m.tipo_documento
    ORDER BY c.codigo, m.fecha, m.numero, m.id
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_libro_diario(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (fecha date, documento text, concepto text, codigo varchar, cuenta varchar, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT m.fecha, concat_ws(' ', td.abreviatura, m.numero), coalesce(nullif(m.concepto, ''), m.nombre)::text,
           c.codigo, c.nombre, m.debe, m.haber
    FROM conta.proyectos_movimientos(p_proyectos, p_del, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
         LEFT JOIN tipos_documento td ON td.id = m.tipo_documento
    ORDER BY m.fecha, m.tabla, m.padre, m.haber, c.codigo
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_libro_diario_detallado(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (fecha date, documento text, nombre varchar, concepto text, codigo varchar, cuenta varchar, descripcion text,
               debe numeric, haber numeric, hyperlink text)
LANGUAGE sql STABLE AS $$
    SELECT m.fecha, concat_ws(' ', td.abreviatura, m.numero), m.nombre, m.concepto::text, c.codigo, c.nombre, m.descripcion,
           m.debe, m.haber, m.tipo_documento || ',' || m.padre
    FROM conta.proyectos_movimientos(p_proyectos, p_del, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
         LEFT JOIN tipos_documento td ON td.id = m.tipo_documento
    ORDER BY m.fecha, m.tabla, m.padre, m.haber, c.codigo
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_libro_diario_resumido(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (fecha date, codigo varchar, cuenta varchar, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT m.fecha, c.codigo, c.nombre, sum(m.debe), sum(m.haber)
    FROM conta.proyectos_movimientos(p_proyectos, p_del, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
    GROUP BY m.fecha, c.codigo, c.nombre
    ORDER BY m.fecha, sum(m.haber), c.codigo
$$;

CREATE OR REPLACE FUNCTION conta.proyectos_libro_diario_resumido_tipo(p_proyectos integer[], p_del date, p_al date)
RETURNS TABLE (tipo varchar, codigo varchar, cuenta varchar, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT coalesce(td.nombre, m.tabla)::varchar, c.codigo, c.nombre, sum(m.debe), sum(m.haber)
    FROM conta.proyectos_movimientos(p_proyectos, p_del, p_al) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
         LEFT JOIN tipos_documento td ON td.id = m.tipo_documento
    GROUP BY 1, c.codigo, c.nombre
    ORDER BY 1, c.codigo
$$;

SET check_function_bodies = true;

ALTER TABLE proyectos ADD FOREIGN KEY (siguiente) REFERENCES proyectos (id) ON DELETE SET NULL;
ALTER TABLE lineas_presupuestos_proyecto ADD FOREIGN KEY (proyecto) REFERENCES proyectos (id) ON DELETE CASCADE;
ALTER TABLE hojas_trabajo ADD FOREIGN KEY (proyecto) REFERENCES proyectos (id);
ALTER TABLE referencias.unidades_hojas ADD FOREIGN KEY (hoja_trabajo) REFERENCES hojas_trabajo (id) ON DELETE CASCADE;

-- What each project has spent up to a date, one row per document line: materials taken from the
-- warehouse (at average cost, or at the last purchase price), work sheets (hours times the
-- service cost), expenses, credit notes, pay slips, journal entries and withheld taxes assigned to
-- it. grupo is the kind of cost of the line's heading (rubros_proyectos.tipo), enlace the "tipo,id"
-- that opens the document.
CREATE OR REPLACE FUNCTION proyectos_costos(p_al date, p_ultima_compra boolean DEFAULT false)
RETURNS TABLE (proyecto integer, grupo text, rubro integer, nombre_rubro text, fecha date, tipo text, tipo_documento integer,
               id_doc integer, documento text, descripcion text, cantidad numeric, costo numeric, monto numeric, enlace text)
LANGUAGE sql STABLE AS $$
    WITH base AS (
        SELECT s.proyecto, 'MATERIALES' AS defecto, s.rubro_proyecto AS rubro, s.fecha_emision AS fecha, 'SalidaBodega' AS tipo,
               NULL::integer AS tipo_documento, s.id AS id_doc, 'SB ' || coalesce(s.numero, '') AS documento,
               pr.codigo || ' ' || pr.nombre AS descripcion, l.cantidad,
               CASE WHEN p_ultima_compra THEN
                    coalesce((SELECT lc.precio FROM lineas_compras lc JOIN compras c ON lc.compra = c.id
                              WHERE lc.producto = l.producto AND NOT c.anulado AND c.fecha_emision <= s.fecha_emision
                              ORDER BY c.fecha_emision DESC, c.id DESC LIMIT 1), 0)
                    ELSE calcular_costo_promedio(l.producto, s.fecha_emision) END AS costo
        FROM salidas_bodega s JOIN lineas_salida_bodega l ON l.salida_bodega = s.id JOIN productos pr ON l.producto = pr.id
        WHERE s.proyecto IS NOT NULL AND s.fecha_emision <= p_al
        UNION ALL
        SELECT h.proyecto, 'MANO DE OBRA', h.rubro_proyecto, h.fecha_emision, 'HojaTrabajo', 29, h.id, 'HT ' || coalesce(h.numero, ''),
               coalesce(h.descripcion, ''), coalesce(h.horas, 0), coalesce(h.costo_servicio, 0)
        FROM hojas_trabajo h
        WHERE h.proyecto IS NOT NULL AND h.fecha_emision <= p_al
        UNION ALL
        SELECT g.proyecto, 'GASTOS', c.rubro_proyecto, c.fecha_emision, c.tipo_documento::text, c.tipo_documento, c.id,
               concat_ws(' ', td.abreviatura, concat_ws('-', nullif(c.serie, ''), c.numero)), concat_ws(' - ', c.nombre, nullif(c.concepto, '')),
               1, g.monto
        FROM lineas_gastos g JOIN compras c ON g.compra = c.id LEFT JOIN tipos_documento td ON td.id = c.tipo_documento
        WHERE NOT c.anulado AND c.fecha_emision <= p_al
        UNION ALL
        SELECT n.proyecto, 'GASTOS', c.rubro_proyecto, c.fecha_emision, c.tipo_documento::text, c.tipo_documento, c.id,
               concat_ws(' ', td.abreviatura, concat_ws('-', nullif(c.serie, ''), c.numero)), concat_ws(' - ', c.nombre, nullif(c.concepto, '')),
               1, n.monto * -coalesce(td.saldo, 1)
        FROM notas_compras_proyectos n JOIN notas_compras c ON n.nota_compra = c.id LEFT JOIN tipos_documento td ON td.id = c.tipo_documento
        WHERE NOT c.anulado AND c.fecha_emision <= p_al
        UNION ALL
        SELECT b.proyecto, 'MANO DE OBRA', d.rubro_proyecto, d.fecha_emision, d.tipo_documento::text, d.tipo_documento, d.id,
               concat_ws(' ', td.abreviatura, concat_ws('-', nullif(d.serie, ''), d.numero)), concat_ws(' - ', d.nombre, nullif(d.concepto, '')),
               1, b.monto
        FROM boletas_sueldos_proyectos b JOIN boletas_sueldos d ON b.boleta_sueldo = d.id LEFT JOIN tipos_documento td ON td.id = d.tipo_documento
        WHERE NOT d.anulado AND d.fecha_emision <= p_al
        UNION ALL
        SELECT a.proyecto, 'GASTOS', d.rubro_proyecto, d.fecha_emision, d.tipo_documento::text, d.tipo_documento, d.id,
               concat_ws(' ', td.abreviatura, concat_ws('-', nullif(d.serie, ''), d.numero)), concat_ws(' - ', d.nombre, nullif(d.concepto, '')),
               1, a.monto
        FROM polizas_proyectos a JOIN polizas d ON a.poliza = d.id LEFT JOIN tipos_documento td ON td.id = d.tipo_documento
        WHERE NOT d.anulado AND d.fecha_emision <= p_al
        UNION ALL
        SELECT a.proyecto, 'IMPUESTOS', d.rubro_proyecto, d.fecha_emision, d.tipo_documento::text, d.tipo_documento, d.id,
               concat_ws(' ', td.abreviatura, concat_ws('-', nullif(d.serie, ''), d.numero)), concat_ws(' - ', d.nombre, nullif(d.concepto, '')),
               1, a.monto
        FROM retenciones_proyectos a JOIN retenciones d ON a.retencion = d.id LEFT JOIN tipos_documento td ON td.id = d.tipo_documento
        WHERE NOT d.anulado AND d.fecha_emision <= p_al
    )
    SELECT b.proyecto, coalesce(r.tipo, b.defecto), coalesce(r.id, d.id, 0), coalesce(r.nombre, d.nombre, 'NINGUNO')::text, b.fecha,
           b.tipo, b.tipo_documento, b.id_doc, b.documento, b.descripcion, b.cantidad, b.costo, round(b.cantidad * b.costo, 2),
           b.tipo || ',' || b.id_doc
    FROM base b
         LEFT JOIN rubros_proyectos r ON r.id = b.rubro AND r.tipo IS NOT NULL
         -- A line without a heading of a kind goes to the first heading of its default kind.
         LEFT JOIN LATERAL (SELECT x.id, x.nombre FROM rubros_proyectos x WHERE x.tipo = b.defecto ORDER BY x.orden, x.id LIMIT 1) d ON r.id IS NULL
$$;

-- What each project has earned: its contracts, what was invoiced for it and what was collected.
CREATE OR REPLACE FUNCTION proyectos_ingresos(p_al date)
RETURNS TABLE (proyecto integer, fecha date, tipo text, id_doc integer, documento text, descripcion text,
               contratado numeric, facturado numeric, cobrado numeric, enlace text)
LANGUAGE sql STABLE AS $$
    SELECT c.proyecto, c.fecha_emision, 'Contrato', c.id, 'CT ' || coalesce(c.numero, ''), c.descripcion::text,
           coalesce(c.monto, 0), 0::numeric, 0::numeric, 'Contrato,' || c.proyecto
    FROM contratos c WHERE c.fecha_emision <= p_al OR c.fecha_emision IS NULL
    UNION ALL
    SELECT lp.proyecto, v.fecha_emision, 'Venta', v.id, concat_ws(' ', td.abreviatura, concat_ws('-', nullif(v.serie, ''), v.numero)),
           v.nombre::text, 0, lp.monto, 0, v.tipo_documento || ',' || v.id
    FROM lineas_ventas_proyectos lp JOIN ventas v ON lp.venta = v.id LEFT JOIN tipos_documento td ON td.id = v.tipo_documento
    WHERE NOT v.anulado AND v.fecha_emision <= p_al
    UNION ALL
    SELECT tp.proyecto, t.fecha_emision, 'Transaccion', t.id, td.abreviatura || ' ' || coalesce(t.numero, ''),
           descripcion_transaccion(t.nombre, t.concepto), 0, 0, tp.monto, t.tipo_documento || ',' || t.id
    FROM transacciones_proyectos tp JOIN transacciones t ON tp.transaccion = t.id JOIN tipos_documento td ON td.id = t.tipo_documento
    WHERE NOT t.anulado AND td.saldo > 0 AND t.fecha_emision <= p_al
    UNION ALL
    SELECT rc.proyecto, rc.emision, 'ReciboCaja', rc.id, 'REC ' || coalesce(rc.numero, ''), coalesce(rc.observaciones, '')::text,
           0, 0, coalesce(rc.monto, 0) - coalesce(rc.descuento, 0), NULL
    FROM recibos_caja rc WHERE rc.proyecto IS NOT NULL AND rc.emision <= p_al
$$;
