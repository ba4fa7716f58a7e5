-- Accounting and payroll (conta): views and functions. Loaded after every area's tables exist.

-- Every document keeps its entry lines in its own table: lineas_polizas for polizas and
-- lineas_partidas_<documents> for the others (ventas, compras, transacciones, ...). Each of those
-- tables becomes a child of "lineas", with the same column types and its ids from lineas_id_seq
-- (BaseLineaPoliza reads them back from there), so that "lineas" holds every line of every
-- document.
DO $$
DECLARE
    t record;
    col record;
BEGIN
    FOR t IN
        SELECT c.oid::regclass AS tabla
        FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
        WHERE n.nspname = 'public' AND c.relkind = 'r'
          AND (c.relname = 'lineas_polizas' OR c.relname LIKE 'lineas\_partidas\_%')
          AND NOT EXISTS (SELECT 1 FROM pg_inherits i
                          WHERE i.inhrelid = c.oid AND i.inhparent = 'lineas'::regclass)
    LOOP
        FOR col IN
            SELECT a.attname, format_type(a.atttypid, a.atttypmod) AS tipo
            FROM pg_attribute a
            WHERE a.attrelid = 'lineas'::regclass AND a.attnum > 0 AND NOT a.attisdropped
        LOOP
            IF NOT EXISTS (SELECT 1 FROM pg_attribute b
                           WHERE b.attrelid = t.tabla AND b.attname = col.attname AND NOT b.attisdropped) THEN
                EXECUTE format('ALTER TABLE %s ADD COLUMN %I %s', t.tabla, col.attname, col.tipo);
            ELSIF (SELECT format_type(b.atttypid, b.atttypmod) FROM pg_attribute b
                   WHERE b.attrelid = t.tabla AND b.attname = col.attname) <> col.tipo THEN
                EXECUTE format('ALTER TABLE %s ALTER COLUMN %I TYPE %s', t.tabla, col.attname, col.tipo);
            END IF;
        END LOOP;
        EXECUTE format('ALTER TABLE %s ALTER COLUMN id SET NOT NULL', t.tabla);
        EXECUTE format('ALTER TABLE %s INHERIT lineas', t.tabla);
    END LOOP;
    FOR t IN SELECT i.inhrelid::regclass AS tabla FROM pg_inherits i WHERE i.inhparent = 'lineas'::regclass LOOP
        EXECUTE format('ALTER TABLE %s ALTER COLUMN id SET DEFAULT nextval(''lineas_id_seq'')', t.tabla);
        EXECUTE format('ALTER TABLE %s ALTER COLUMN debe SET DEFAULT 0, ALTER COLUMN haber SET DEFAULT 0', t.tabla);
    END LOOP;
END $$;

-- The expression for column c of document table t as type tipo, or defecto where t lacks it.
CREATE FUNCTION pg_temp.conta_columna(t text, c text, tipo text, defecto text) RETURNS text
LANGUAGE sql AS $$
    SELECT CASE WHEN EXISTS (SELECT 1 FROM information_schema.columns
                             WHERE table_schema = 'public' AND table_name = t AND column_name = c)
                THEN format('d.%I::%s', c, tipo) ELSE defecto END
$$;

-- lineas_documentos: every entry line with the document it belongs to, found through the name
-- of its table (lineas_polizas -> polizas, lineas_partidas_X -> X). documentos: those documents.
-- Columns a document table lacks take their neutral value (fiscal true, no scenario, ...).
DO $$
DECLARE
    t record;
    doc text;
    partes_lineas text[] := '{}';
    partes_docs text[] := '{}';
    sel text;
    tipos CONSTANT jsonb := '{"ventas": 1, "compras": 4, "transacciones": 5, "polizas": 10,
        "notas_ventas": 9, "retenciones": 11, "compras_dolares": 19, "boletas_sueldos": 24,
        "notas_compras": 12}';
BEGIN
    FOR t IN
        SELECT i.inhrelid::regclass::text AS tabla FROM pg_inherits i
        WHERE i.inhparent = 'lineas'::regclass ORDER BY 1
    LOOP
        doc := CASE WHEN t.tabla = 'lineas_polizas' THEN 'polizas'
                    ELSE substr(t.tabla, length('lineas_partidas_') + 1) END;
        IF to_regclass('public.' || doc) IS NULL THEN
            CONTINUE;
        END IF;
        sel := format('SELECT d.id, %L::text AS tabla, %s AS tipo_documento, %s AS serie, %s AS numero, '
                      '%s AS nombre, %s AS concepto, %s AS fecha, %s AS fecha_emision, %s AS fecha_contable, %s AS anulado, '
                      '%s AS fiscal, %s AS apertura, %s AS escenario FROM %I d',
            doc,
            pg_temp.conta_columna(doc, 'tipo_documento', 'integer', coalesce((tipos ->> doc), 'NULL')),
            pg_temp.conta_columna(doc, 'serie', 'varchar', 'NULL'),
            pg_temp.conta_columna(doc, 'numero', 'varchar', 'NULL'),
            pg_temp.conta_columna(doc, 'nombre', 'varchar', 'NULL'),
            pg_temp.conta_columna(doc, 'concepto', 'varchar', 'NULL'),
            pg_temp.conta_columna(doc, 'fecha_contable', 'date', pg_temp.conta_columna(doc, 'fecha_emision', 'date', pg_temp.conta_columna(doc, 'fecha', 'date', 'NULL'))),
            pg_temp.conta_columna(doc, 'fecha_emision', 'date', 'NULL'),
            pg_temp.conta_columna(doc, 'fecha_contable', 'date', pg_temp.conta_columna(doc, 'fecha_emision', 'date', pg_temp.conta_columna(doc, 'fecha', 'date', 'NULL'))),
            pg_temp.conta_columna(doc, 'anulado', 'boolean', 'false'),
            pg_temp.conta_columna(doc, 'fiscal', 'boolean', 'true'),
            pg_temp.conta_columna(doc, 'apertura', 'boolean', 'false'),
            pg_temp.conta_columna(doc, 'escenario', 'varchar', 'NULL'),
            doc);
        partes_docs := partes_docs || sel;
        partes_lineas := partes_lineas || format(
            'SELECT l.id, l.padre, l.cuenta_contable, coalesce(l.debe, 0) AS debe, coalesce(l.haber, 0) AS haber, '
            'l.descripcion, d.tabla, d.tipo_documento, d.serie, d.numero, d.nombre, d.concepto, d.fecha, '
            'd.anulado, d.fiscal, d.apertura, d.escenario '
            'FROM %I l JOIN (%s) d ON d.id = l.padre', t.tabla, sel);
    END LOOP;
    EXECUTE 'CREATE VIEW documentos AS ' || array_to_string(partes_docs, ' UNION ALL ');
    EXECUTE 'CREATE VIEW lineas_documentos AS ' || array_to_string(partes_lineas, ' UNION ALL ');
END $$;

-- Chart of accounts as a tree: each account with its direct parent (NULL at the top).
CREATE VIEW arbol_cuentas_contables AS
SELECT c.id AS hijo, c.codigo, c.nombre, r.padre
FROM cuentas_contables c
LEFT JOIN relaciones r ON r.hijo = c.id AND r.nivel = 1;

-- Each account with its depth (1 at the top) and the nature of its top-level account, which
-- decides its side of the balance sheet.
CREATE VIEW conta.cuentas AS
SELECT c.id, c.codigo, c.nombre, c.saldo, c.balance, c.recibe_movimiento,
       (SELECT count(*) FROM relaciones r WHERE r.hijo = c.id)::integer AS nivel,
       coalesce((SELECT t.saldo FROM relaciones r JOIN cuentas_contables t ON t.id = r.padre
                 WHERE r.hijo = c.id ORDER BY r.nivel DESC LIMIT 1), c.saldo) AS saldo_raiz
FROM cuentas_contables c;

-- The scenario the screens pass: their "< sin escenario >" entry and '' both mean none.
CREATE FUNCTION conta.escenario(p text) RETURNS text
LANGUAGE sql IMMUTABLE AS $$
    SELECT CASE WHEN p IS NULL OR trim(p) = '' OR p = '< sin escenario >' THEN NULL ELSE p END
$$;

-- The lines that count in a book: documents not annulled, dated in [del, al]; the fiscal book
-- takes only fiscal documents; documents of a scenario count only when that scenario is asked
-- for (on top of the documents without scenario).
CREATE FUNCTION conta.movimientos(p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS SETOF lineas_documentos
LANGUAGE sql STABLE AS $$
    SELECT * FROM lineas_documentos l
    WHERE NOT l.anulado
      AND l.fecha BETWEEN p_del AND p_al
      AND (NOT coalesce(p_fiscal, false) OR l.fiscal)
      AND (l.escenario IS NULL OR trim(l.escenario) = '' OR l.escenario = conta.escenario(p_escenario))
$$;

-- Debe and haber per account for a period, each account including its sub-accounts.
CREATE FUNCTION conta.sumas(p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (cuenta integer, debe numeric, haber numeric, con_escenario boolean)
LANGUAGE sql STABLE AS $$
    SELECT r.padre, sum(m.debe), sum(m.haber), bool_or(m.escenario IS NOT NULL)
    FROM conta.movimientos(p_del, p_al, p_fiscal, p_escenario) m
    JOIN relaciones r ON r.hijo = m.cuenta_contable
    GROUP BY r.padre
$$;

-- The books run by calendar year (the opening entry of each year brings the balances forward):
-- the balance of an account at a date counts from 1 January of that year, signed by the
-- account's nature (D: debe - haber, H: haber - debe).
CREATE FUNCTION conta.saldo(p_cuenta integer, p_al date, p_fiscal boolean, p_escenario text)
RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT coalesce((SELECT CASE WHEN c.saldo = 'H' THEN s.haber - s.debe ELSE s.debe - s.haber END
                     FROM conta.sumas(date_trunc('year', p_al)::date, p_al, p_fiscal, p_escenario) s
                     WHERE s.cuenta = c.id), 0)
    FROM cuentas_contables c WHERE c.id = p_cuenta
$$;

CREATE FUNCTION saldo_inicial_cuenta_contable(p_cuenta integer, p_del date, p_fiscal boolean, p_escenario text)
RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT CASE WHEN extract(doy FROM p_del) = 1 THEN 0::numeric
                ELSE conta.saldo(p_cuenta, p_del - 1, p_fiscal, p_escenario) END
$$;

-- The ledger of an account (with its sub-accounts) in [del, al]: one row per line, monto is the
-- line's debe or haber.
CREATE FUNCTION mayor_cuenta_contable(p_cuenta integer, p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, linea integer, fecha date, numero varchar, descripcion text, debe numeric,
               haber numeric, monto numeric, anulado boolean, modulo text, tipodoc integer,
               cuenta_contable integer, codigo varchar)
LANGUAGE sql STABLE AS $$
    SELECT m.padre, m.id, m.fecha, m.numero,
           coalesce(nullif(m.descripcion, ''), nullif(m.concepto, ''), m.nombre)::text,
           m.debe, m.haber, CASE WHEN m.debe <> 0 THEN m.debe ELSE m.haber END,
           m.anulado, m.tabla, m.tipo_documento, m.cuenta_contable, c.codigo
    FROM conta.movimientos(p_del, p_al, p_fiscal, p_escenario) m
    JOIN relaciones r ON r.hijo = m.cuenta_contable AND r.padre = p_cuenta
    JOIN cuentas_contables c ON c.id = m.cuenta_contable
    ORDER BY m.fecha, m.numero, m.id
$$;

-- Trial balance at a date: every account with movement in the year so far, its balance on the
-- debe or haber side. Accounts that hold sub-accounts are left out, so the sums add up once.
CREATE FUNCTION balance_saldos(p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, debe numeric, haber numeric, nivel integer,
               tiene_escenario boolean)
LANGUAGE sql STABLE AS $$
    SELECT c.id, c.codigo, c.nombre,
           greatest(s.debe - s.haber, 0), greatest(s.haber - s.debe, 0), c.nivel, s.con_escenario
    FROM conta.sumas(date_trunc('year', p_al)::date, p_al, p_fiscal, p_escenario) s
    JOIN conta.cuentas c ON c.id = s.cuenta
    WHERE NOT EXISTS (SELECT 1 FROM relaciones r WHERE r.padre = c.id AND r.nivel > 0)
    ORDER BY c.codigo
$$;

-- Balance sheet at a date: the balance accounts under the group of their top-level account's
-- nature (D: p_activo, H: p_pasivo), each with its sub-accounts; the year's result (income
-- minus expenses) goes to the general association "resultados", or to a row of its own. Each
-- group ends with its total, the row whose id is NULL.
CREATE FUNCTION balance_general(p_al date, p_fiscal boolean, p_escenario text, p_activo text, p_pasivo text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, saldo numeric, nivel integer, grupo text)
LANGUAGE plpgsql STABLE AS $$
DECLARE
    resultado numeric;
    cuenta_resultados integer;
BEGIN
    SELECT coalesce(sum(s.haber - s.debe), 0) INTO resultado
    FROM conta.sumas(date_trunc('year', p_al)::date, p_al, p_fiscal, p_escenario) s
    JOIN cuentas_contables c ON c.id = s.cuenta
    WHERE NOT c.balance AND NOT EXISTS (SELECT 1 FROM relaciones r
                                        WHERE r.hijo = c.id AND r.nivel > 0
                                          AND r.padre IN (SELECT x.id FROM cuentas_contables x WHERE NOT x.balance));
    SELECT ag.resultados INTO cuenta_resultados FROM asociaciones_generales ag WHERE ag.id = 1;
    IF NOT EXISTS (SELECT 1 FROM cuentas_contables c WHERE c.id = cuenta_resultados AND c.balance) THEN
        cuenta_resultados := NULL;
    END IF;
    RETURN QUERY
    WITH saldos AS (
        SELECT c.id, c.codigo, c.nombre, c.nivel,
               CASE WHEN c.saldo_raiz = 'H' THEN p_pasivo ELSE p_activo END AS grupo,
               CASE WHEN c.saldo_raiz = 'H' THEN coalesce(s.haber - s.debe, 0) ELSE coalesce(s.debe - s.haber, 0) END
               + CASE WHEN cuenta_resultados IS NOT NULL
                       AND EXISTS (SELECT 1 FROM relaciones r WHERE r.padre = c.id AND r.hijo = cuenta_resultados)
                      THEN CASE WHEN c.saldo_raiz = 'H' THEN resultado ELSE -resultado END ELSE 0 END AS saldo,
               NOT EXISTS (SELECT 1 FROM relaciones r WHERE r.padre = c.id AND r.nivel > 0) AS hoja
        FROM conta.cuentas c
        LEFT JOIN conta.sumas(date_trunc('year', p_al)::date, p_al, p_fiscal, p_escenario) s ON s.cuenta = c.id
        WHERE c.balance
    ), filas AS (
        SELECT s.id, s.codigo, s.nombre, s.saldo, s.nivel, s.grupo, s.hoja FROM saldos s WHERE s.saldo <> 0
        UNION ALL
        SELECT 0, NULL, 'Resultado del ejercicio', resultado, 1, p_pasivo, true
        WHERE cuenta_resultados IS NULL AND resultado <> 0
    )
    SELECT f.id, f.codigo, f.nombre, f.saldo, f.nivel, f.grupo::text
    FROM (SELECT f1.*, 0 AS orden FROM filas f1
          UNION ALL
          SELECT NULL, NULL, ('TOTAL ' || g.grupo)::varchar, coalesce((SELECT sum(f2.saldo) FROM filas f2 WHERE f2.grupo = g.grupo AND f2.hoja), 0),
                 0, g.grupo, true, 1
          FROM (VALUES (p_activo, 1), (p_pasivo, 2)) AS g(grupo, n)) f
    ORDER BY CASE WHEN f.grupo = p_activo THEN 1 ELSE 2 END, f.orden, f.codigo NULLS LAST;
END
$$;

-- Balances of several periods side by side: saldos[i] is each account's movement in
-- [p_del[i], p_al[i]], signed by its nature (from 1 January to a date it is the balance at that
-- date). Every account with movement in any period, with its sub-accounts.
CREATE FUNCTION conta.saldos_en(p_del date[], p_al date[], p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, nivel integer, saldos numeric[])
LANGUAGE sql STABLE AS $$
    WITH periodos AS (
        SELECT d.del, a.al, d.i FROM unnest(p_del) WITH ORDINALITY AS d(del, i)
        JOIN unnest(p_al) WITH ORDINALITY AS a(al, i) ON a.i = d.i
    ), sumas AS (
        SELECT p.i, s.* FROM periodos p, conta.sumas(p.del, p.al, p_fiscal, p_escenario) s
    )
    SELECT c.id, c.codigo, c.nombre, c.nivel,
           array_agg(coalesce((SELECT CASE WHEN c.saldo = 'H' THEN s.haber - s.debe ELSE s.debe - s.haber END
                               FROM sumas s WHERE s.i = p.i AND s.cuenta = c.id), 0) ORDER BY p.i)
    FROM conta.cuentas c CROSS JOIN periodos p
    WHERE c.id IN (SELECT s.cuenta FROM sumas s)
    GROUP BY c.id, c.codigo, c.nombre, c.nivel
    ORDER BY c.codigo
$$;

-- The balance sheet at several dates side by side (see balance_general); the group totals keep
-- their NULL id.
CREATE FUNCTION conta.balance_general_en(p_al date[], p_fiscal boolean, p_escenario text, p_activo text, p_pasivo text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, nivel integer, grupo text, saldos numeric[])
LANGUAGE sql STABLE AS $$
    WITH periodos AS (
        SELECT a.al, a.i FROM unnest(p_al) WITH ORDINALITY AS a(al, i)
    ), filas AS (
        SELECT p.i, b.* FROM periodos p, balance_general(p.al, p_fiscal, p_escenario, p_activo, p_pasivo) b
    ), claves AS (
        SELECT DISTINCT f.id, f.codigo, f.nombre, f.nivel, f.grupo FROM filas f
    )
    SELECT k.id, k.codigo, k.nombre, k.nivel, k.grupo,
           array_agg(coalesce((SELECT f.saldo FROM filas f
                               WHERE f.i = p.i AND f.grupo = k.grupo AND f.nombre = k.nombre
                                 AND f.id IS NOT DISTINCT FROM k.id), 0) ORDER BY p.i)
    FROM claves k CROSS JOIN periodos p
    GROUP BY k.id, k.codigo, k.nombre, k.nivel, k.grupo
    ORDER BY CASE WHEN k.grupo = p_activo THEN 1 ELSE 2 END, k.id IS NULL, k.codigo NULLS LAST
$$;

-- Custom accounting report (conta.reportes; -1 is the income statement) for [del, al]. For each
-- heading in its order: a heading row (id NULL, nombre NULL, grupo the heading's name with
-- {del}/{al} replaced) whose saldo is its total, then, unless the heading hides them, its
-- accounts (with their sub-accounts) and their amounts, signed by each account's nature:
-- "saldo" the balance at al, "inicial" the balance before del, "movimiento" the movement in
-- [del, al]. Accounts without an amount show only when the heading asks for them. A heading with
-- an operacion has no accounts: its total is that formula, in which each whole number stands for
-- the total of the heading with that order, e.g. 1-2 or (1+3)*2.
CREATE FUNCTION conta.reportes_personalizados(p_reporte integer, p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, orden integer, codigo varchar, nombre varchar, grupo varchar, saldo numeric,
               nivel integer, titulo integer, operacion varchar)
LANGUAGE plpgsql AS $$
DECLARE
    t record;
    totales numeric[] := '{}';
    ordenes integer[] := '{}';
    total numeric;
    expresion text;
    numeros text[];
    k integer;
    v_grupo varchar;
BEGIN
    FOR t IN SELECT * FROM conta.reportes_titulos rt WHERE rt.reporte = p_reporte ORDER BY rt.orden, rt.id LOOP
        v_grupo := replace(replace(coalesce(t.nombre, ''), '{del}', to_char(p_del, 'DD/MM/YYYY')),
                           '{al}', to_char(p_al, 'DD/MM/YYYY'));
        IF coalesce(trim(t.operacion), '') = '' THEN
            IF to_regclass('pg_temp.conta_reporte_cuentas') IS NULL THEN
                CREATE TEMP TABLE conta_reporte_cuentas (cuenta integer, monto numeric) ON COMMIT DROP;
            END IF;
            DELETE FROM conta_reporte_cuentas;
            INSERT INTO conta_reporte_cuentas
            SELECT rc.cuenta_contable,
                   coalesce((SELECT CASE WHEN c.saldo = 'H' THEN s.haber - s.debe ELSE s.debe - s.haber END
                             FROM conta.sumas(CASE t.tipo_monto
                                                  WHEN 'movimiento' THEN p_del
                                                  WHEN 'inicial' THEN date_trunc('year', p_del)::date
                                                  ELSE date_trunc('year', p_al)::date END,
                                              CASE t.tipo_monto WHEN 'inicial' THEN p_del - 1 ELSE p_al END,
                                              p_fiscal, p_escenario) s
                             WHERE s.cuenta = c.id), 0)
            FROM conta.reportes_cuentas_titulos rc JOIN cuentas_contables c ON c.id = rc.cuenta_contable
            WHERE rc.titulo = t.id;
            SELECT coalesce(sum(x.monto), 0) INTO total FROM conta_reporte_cuentas x;
            RETURN QUERY SELECT NULL::integer, t.orden, NULL::varchar, NULL::varchar, v_grupo, total, 0, t.id, t.operacion;
            IF NOT coalesce(t.ocultar_cuentas, false) THEN
                RETURN QUERY
                SELECT c.id, t.orden, c.codigo, c.nombre, v_grupo, x.monto, c.nivel, t.id, NULL::varchar
                FROM conta_reporte_cuentas x JOIN conta.cuentas c ON c.id = x.cuenta
                WHERE x.monto <> 0 OR coalesce(t.mostrar_sin_movimiento, false)
                ORDER BY c.codigo;
            END IF;
        ELSE
            expresion := t.operacion;
            IF expresion !~ '^[0-9+*/(). -]+$' THEN
                RAISE EXCEPTION USING ERRCODE = 'Q3001',
                    MESSAGE = format('El cálculo "%s" del encabezado %s solo puede tener números de orden, + - * / y paréntesis.', t.operacion, t.orden);
            END IF;
            -- Each whole number is an order; its heading's total replaces it.
            expresion := regexp_replace(expresion, '([0-9]+)', '#\1#', 'g');
            numeros := ARRAY(SELECT DISTINCT m[1] FROM regexp_matches(t.operacion, '([0-9]+)', 'g') AS m);
            FOREACH k IN ARRAY numeros::integer[] LOOP
                expresion := replace(expresion, '#' || k || '#',
                    '(' || coalesce(totales[array_position(ordenes, k)], 0)::text || ')');
            END LOOP;
            BEGIN
                EXECUTE 'SELECT (' || expresion || ')::numeric' INTO total;
            EXCEPTION WHEN division_by_zero THEN
                total := NULL;
            END;
            RETURN QUERY SELECT NULL::integer, t.orden, NULL::varchar, NULL::varchar, v_grupo, total, 0, t.id, t.operacion;
        END IF;
        ordenes := ordenes || t.orden;
        totales := totales || total;
    END LOOP;
END
$$;

-- The same report for several periods side by side.
CREATE FUNCTION conta.reportes_personalizados_en(p_reporte integer, p_del date[], p_al date[], p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, orden integer, codigo varchar, nombre varchar, grupo varchar, nivel integer, saldos numeric[])
LANGUAGE plpgsql AS $$
BEGIN
    IF to_regclass('pg_temp.conta_reporte_periodos') IS NULL THEN
        CREATE TEMP TABLE conta_reporte_periodos (i integer, n integer, id integer, orden integer, codigo varchar,
            nombre varchar, grupo varchar, saldo numeric, nivel integer, titulo integer) ON COMMIT DROP;
    END IF;
    DELETE FROM conta_reporte_periodos;
    FOR k IN 1 .. coalesce(array_length(p_al, 1), 0) LOOP
        INSERT INTO conta_reporte_periodos
        SELECT k, row_number() OVER (), r.id, r.orden, r.codigo, r.nombre, r.grupo, r.saldo, r.nivel, r.titulo
        FROM conta.reportes_personalizados(p_reporte, p_del[k], p_al[k], p_fiscal, p_escenario) r;
    END LOOP;
    RETURN QUERY
    WITH claves AS (
        SELECT DISTINCT ON (f.titulo, f.id) f.titulo, f.id, f.orden, f.codigo, f.nombre, f.grupo, f.nivel, f.n
        FROM conta_reporte_periodos f ORDER BY f.titulo, f.id, f.i
    )
    SELECT k.id, k.orden, k.codigo, k.nombre, k.grupo, k.nivel,
           array_agg((SELECT f.saldo FROM conta_reporte_periodos f
                      WHERE f.i = p.i AND f.titulo = k.titulo AND f.id IS NOT DISTINCT FROM k.id) ORDER BY p.i)
    FROM claves k CROSS JOIN generate_series(1, coalesce(array_length(p_al, 1), 0)) AS p(i)
    GROUP BY k.titulo, k.id, k.orden, k.codigo, k.nombre, k.grupo, k.nivel
    ORDER BY k.orden, k.id IS NOT NULL, k.codigo;
END
$$;

-- Payroll -------------------------------------------------------------------------------------

-- Contracts in force at some day of [del, al].
CREATE OR REPLACE FUNCTION contratos_trabajo_vigentes(p_del date, p_al date)
RETURNS TABLE (id integer)
LANGUAGE sql STABLE AS $$
    SELECT c.id FROM contratos_trabajo c
    WHERE c.inicio <= p_al AND (c.fin IS NULL OR c.fin >= p_del)
$$;

-- Days of [del, al] covered by [desde, hasta] (open ends run to the limits).
CREATE FUNCTION conta.dias_en(p_del date, p_al date, p_desde date, p_hasta date) RETURNS integer
LANGUAGE sql IMMUTABLE AS $$
    SELECT greatest(least(p_al, coalesce(p_hasta, p_al)) - greatest(p_del, coalesce(p_desde, p_del)) + 1, 0)
$$;

-- Instalments of the loans, numbered within their loan (cuota of cuotas).
CREATE VIEW cuotas_prestamos AS
SELECT l.id, l.prestamo_terceros, p.contacto, l.fecha, l.monto, coalesce(p.descripcion, '') AS descripcion, p.descontar_nomina,
       row_number() OVER (PARTITION BY l.prestamo_terceros ORDER BY l.fecha, l.id)::integer AS cuota,
       count(*) OVER (PARTITION BY l.prestamo_terceros)::integer AS cuotas,
       l.recibo, l.boleta_sueldo
FROM lineas_prestamos_terceros l
     JOIN prestamos_terceros p ON p.id = l.prestamo_terceros;

-- Totals of every salary slip: the sums of its lines by subtotal, what the employee receives
-- (earnings minus deductions, withholdings, the loan instalments the slip repays and the advance
-- already paid) and the cost the entry carries (earnings plus employer expenses).
CREATE FUNCTION totales_boletas_sueldos()
RETURNS TABLE (id integer, percepciones numeric, deducciones numeric, retenciones numeric, gastos numeric,
               prestamos numeric, anticipo numeric, monto_a_pagar numeric, monto_contable numeric)
LANGUAGE sql STABLE AS $$
    SELECT b.id, t.percepciones, t.deducciones, t.retenciones, t.gastos, coalesce(p.prestamos, 0),
           coalesce(a.monto, 0),
           t.percepciones - t.deducciones - t.retenciones - coalesce(p.prestamos, 0) - coalesce(a.monto, 0),
           t.percepciones + t.gastos
    FROM boletas_sueldos b
         LEFT JOIN LATERAL (
             SELECT coalesce(sum(l.percepciones), 0) AS percepciones, coalesce(sum(l.deducciones), 0) AS deducciones,
                    coalesce(sum(l.retenciones), 0) AS retenciones, coalesce(sum(l.gastos), 0) AS gastos
             FROM lineas_boletas_sueldos l WHERE l.boleta_sueldo = b.id) t ON true
         LEFT JOIN LATERAL (
             SELECT sum(lp.monto) AS prestamos FROM lineas_prestamos_terceros lp WHERE lp.boleta_sueldo = b.id) p ON true
         LEFT JOIN boletas_sueldos_anticipos a ON a.id = b.anticipo
$$;

-- Base figures of a payroll run for [desde, hasta]: one row per employee with a contract in force.
-- Days are those of the period the contract covers, less IGSS suspensions and leaves; vacation
-- days are counted apart. The monthly salary and the bonus are paid for days worked out of 30 (a
-- whole month pays them whole); ordinary hours are the days by the contract's daily hours. The
-- bono 14 (July to June) and the aguinaldo (December to November) are paid, when the payroll
-- pays them, for the days the employee worked of the year that runs up to the period's start (a
-- July payroll pays the bono 14 of the year ended in June, a December one the aguinaldo of the
-- year ended in November), out of 365. The advance not yet on a
-- slip and the instalments of loans deducted from payroll that fall due by hasta are deducted.
-- The rates are those of the payroll configuration; the screen applies them.
CREATE FUNCTION generar_boletas_sueldo(p_desde date, p_hasta date, p_bonificacion boolean, p_comisiones boolean,
    p_bono14 boolean, p_aguinaldo boolean, p_igss numeric, p_igss_patronal numeric, p_intecap numeric,
    p_irtra numeric, p_pasivo numeric, p_provision_bono14 numeric, p_provision_aguinaldo numeric)
RETURNS TABLE (id_empleado integer, nombre_empleado varchar, id_contrato integer, dias_trabajados integer,
               dias_vacaciones integer, ordinarias_trabajadas numeric, extras_trabajadas numeric,
               dobles_trabajadas numeric, sueldo_percibido numeric, comisiones_percibido numeric,
               bonificacion_percibida numeric, bono14_percibido numeric, aguinaldo_percibido numeric,
               id_anticipo integer, anticipos numeric, prestamos numeric)
LANGUAGE sql STABLE AS $$
    WITH contratos AS (
        SELECT DISTINCT ON (c.contacto) c.*
        FROM contratos_trabajo c JOIN contratos_trabajo_vigentes(p_desde, p_hasta) v ON v.id = c.id
        ORDER BY c.contacto, c.inicio DESC, c.id DESC
    ), dias AS (
        SELECT c.*, conta.dias_en(p_desde, p_hasta, c.inicio, c.fin) AS dias_contrato,
               (SELECT coalesce(sum(conta.dias_en(greatest(p_desde, c.inicio), least(p_hasta, coalesce(c.fin, p_hasta)), a.desde, a.hasta)), 0)
                FROM boletas_ausencias a WHERE a.empleado = c.contacto AND a.tipo <> 'Vacaciones') AS ausencias,
               (SELECT coalesce(sum(conta.dias_en(greatest(p_desde, c.inicio), least(p_hasta, coalesce(c.fin, p_hasta)), a.desde, a.hasta)), 0)
                FROM boletas_ausencias a WHERE a.empleado = c.contacto AND a.tipo = 'Vacaciones') AS vacaciones,
               (SELECT min(x.inicio) FROM contratos_trabajo x WHERE x.contacto = c.contacto) AS alta
        FROM contratos c
    ), periodo AS (
        -- Days the period is paid for: a whole month is 30, a fortnight (1-15, 16-end) 15.
        SELECT p_hasta - p_desde + 1 AS dias,
               CASE WHEN extract(day FROM p_desde) = 1 AND p_hasta = (date_trunc('month', p_desde) + interval '1 month - 1 day')::date THEN 30
                    WHEN extract(day FROM p_desde) = 1 AND extract(day FROM p_hasta) = 15 AND date_trunc('month', p_desde) = date_trunc('month', p_hasta) THEN 15
                    WHEN extract(day FROM p_desde) = 16 AND p_hasta = (date_trunc('month', p_desde) + interval '1 month - 1 day')::date THEN 15
                    ELSE least(p_hasta - p_desde + 1, 30) END AS pagados
    ), base AS (
        SELECT d.*, greatest(p.pagados - (p.dias - d.dias_contrato) - d.ausencias, 0) AS trabajados
        FROM dias d, periodo p
    )
    SELECT b.contacto, coalesce(nombre_cliente(k.nombres, k.apellidos, NULL), k.empresa), b.id,
           b.trabajados, b.vacaciones::integer,
           round(b.trabajados * coalesce(j.max_dia, 8), 2), 0::numeric, 0::numeric,
           round(coalesce(b.sueldo_base, 0) * b.trabajados / 30, 2),
           0::numeric,
           CASE WHEN p_bonificacion THEN round(coalesce(b.bonificacion, 0) * b.trabajados / 30, 2) ELSE 0 END,
           CASE WHEN p_bono14 THEN round(coalesce(b.sueldo_base, 0)
                * conta.dias_en(make_date(extract(year FROM p_desde - interval '1 day' - interval '6 months')::integer, 7, 1),
                                make_date(extract(year FROM p_desde - interval '1 day' - interval '6 months')::integer + 1, 6, 30),
                                b.alta, least(b.fin, p_hasta)) / 365, 2) ELSE 0 END,
           CASE WHEN p_aguinaldo THEN round(coalesce(b.sueldo_base, 0)
                * conta.dias_en(make_date(extract(year FROM p_desde - interval '1 day' - interval '11 months')::integer, 12, 1),
                                make_date(extract(year FROM p_desde - interval '1 day' - interval '11 months')::integer + 1, 11, 30),
                                b.alta, least(b.fin, p_hasta)) / 365, 2) ELSE 0 END,
           an.id, coalesce(an.monto, 0),
           coalesce((SELECT sum(q.monto) FROM cuotas_prestamos q
                     WHERE q.contacto = b.contacto AND q.descontar_nomina AND q.fecha <= p_hasta
                       AND q.boleta_sueldo IS NULL AND q.recibo IS NULL), 0)
    FROM base b
         JOIN contactos k ON k.id = b.contacto
         LEFT JOIN jornadas_trabajo j ON j.id = b.jornada
         LEFT JOIN LATERAL (
             SELECT a.id, a.monto FROM boletas_sueldos_anticipos a
             WHERE a.empleado = b.contacto AND a.boleta_sueldo IS NULL AND a.fecha_emision <= p_hasta
             ORDER BY a.fecha_emision DESC, a.id DESC LIMIT 1) an ON true
$$;

-- The payroll amounts of the slips dated in [del, al], by employee and group.
CREATE FUNCTION conta.montos_boletas(p_del date, p_al date)
RETURNS TABLE (boleta integer, empleado integer, fecha date, grupo varchar, subtotal varchar, monto numeric)
LANGUAGE sql STABLE AS $$
    SELECT b.id, b.empleado, b.fecha_emision, l.grupo, g.subtotal,
           coalesce(l.percepciones, 0) + coalesce(l.deducciones, 0) + coalesce(l.retenciones, 0) + coalesce(l.gastos, 0)
    FROM boletas_sueldos b
         JOIN lineas_boletas_sueldos l ON l.boleta_sueldo = b.id
         LEFT JOIN grupos_lineas_boletas_sueldos g ON g.grupo = l.grupo
    WHERE NOT coalesce(b.anulado, false) AND b.fecha_emision BETWEEN p_del AND p_al
$$;

-- Salary book (libro de salarios) of [del, al]: one row per slip with its period, days, hours
-- and the amounts by concept.
CREATE FUNCTION libro_salarios(p_del date, p_al date)
RETURNS TABLE (empleado varchar, dpi varchar, codigo_igss varchar, puesto varchar, numero varchar, fecha date,
               pago_desde date, pago_hasta date, dias_trabajados integer, horas_ordinarias numeric,
               horas_extra numeric, sueldo numeric, horas_extra_monto numeric, bonificacion numeric,
               otros_ingresos numeric, total_devengado numeric, igss numeric, isr numeric,
               otros_descuentos numeric, total_descuentos numeric, liquido numeric)
LANGUAGE sql STABLE AS $$
    SELECT nombre_cliente(c.nombres, c.apellidos, NULL), c.dpi, c.codigo_igss, ct.nombre_puesto, b.numero,
           b.fecha_emision, b.pago_desde, b.pago_hasta, b.dias_trabajados, b.horas_ordinarias, b.horas_extra,
           sum(m.monto) FILTER (WHERE m.grupo = 'Sueldo'),
           sum(m.monto) FILTER (WHERE m.grupo IN ('Horas Extra', 'Horas Dobles')),
           sum(m.monto) FILTER (WHERE m.grupo = 'Bonificación'),
           sum(m.monto) FILTER (WHERE m.subtotal = 'percepciones' AND m.grupo NOT IN ('Sueldo', 'Horas Extra', 'Horas Dobles', 'Bonificación')),
           sum(m.monto) FILTER (WHERE m.subtotal = 'percepciones'),
           sum(m.monto) FILTER (WHERE m.grupo = 'IGSS'),
           sum(m.monto) FILTER (WHERE m.grupo = 'ISR'),
           sum(m.monto) FILTER (WHERE m.subtotal IN ('deducciones', 'retenciones') AND m.grupo NOT IN ('IGSS', 'ISR')),
           sum(m.monto) FILTER (WHERE m.subtotal IN ('deducciones', 'retenciones')),
           b.monto_pago
    FROM boletas_sueldos b
         JOIN conta.montos_boletas(p_del, p_al) m ON m.boleta = b.id
         LEFT JOIN contactos c ON c.id = b.empleado
         LEFT JOIN contratos_trabajo ct ON ct.id = b.contrato
    GROUP BY b.id, c.nombres, c.apellidos, c.dpi, c.codigo_igss, ct.nombre_puesto
    ORDER BY 1, b.fecha_emision
$$;

-- Provisions for benefits (indemnización, aguinaldo, bono 14) set aside by the slips of [del, al],
-- by employee.
CREATE FUNCTION estado_provisiones_prestaciones(p_del date, p_al date)
RETURNS TABLE (empleado varchar, pasivo_laboral numeric, provision_aguinaldo numeric, provision_bono14 numeric,
               aguinaldo_pagado numeric, bono14_pagado numeric, total numeric)
LANGUAGE sql STABLE AS $$
    SELECT nombre_cliente(c.nombres, c.apellidos, NULL),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'Pasivo Laboral'), 0),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'Provisión Aguinaldo'), 0),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'Provisión Bono 14'), 0),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'Aguinaldo'), 0),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo = 'Bono 14'), 0),
           coalesce(sum(m.monto) FILTER (WHERE m.grupo IN ('Pasivo Laboral', 'Provisión Aguinaldo', 'Provisión Bono 14')), 0)
           - coalesce(sum(m.monto) FILTER (WHERE m.grupo IN ('Aguinaldo', 'Bono 14')), 0)
    FROM conta.montos_boletas(p_del, p_al) m
         LEFT JOIN contactos c ON c.id = m.empleado
    GROUP BY m.empleado, c.nombres, c.apellidos
    ORDER BY 1
$$;

-- Annual ISR projection of each employee in year p_anio as of month p_mes: the ordinary pay of
-- that year's slips up to the month plus the current contract's salary for the months left;
-- bonuses above p_bonificacion a month count as other taxed income; aguinaldo and bono 14 are a
-- month's salary each (exempt); IGSS is the ordinary pay at rate p_igss.
CREATE FUNCTION proyeccion_anual_isr_empleados(p_anio integer, p_mes integer, p_bonificacion numeric, p_igss numeric)
RETURNS TABLE (nit_empleado varchar, nombre_empleado varchar, fecha_alta date, ingresos numeric, bono14 numeric,
               aguinaldo numeric, otros_ingresos numeric, cuotas_igss numeric, fecha_actualizacion date)
LANGUAGE sql STABLE AS $$
    WITH periodo AS (
        SELECT make_date(p_anio, 1, 1) AS del,
               (make_date(p_anio, p_mes, 1) + interval '1 month - 1 day')::date AS al
    ), contratos AS (
        SELECT DISTINCT ON (c.contacto) c.contacto, c.sueldo_base, c.bonificacion,
               (SELECT min(x.inicio) FROM contratos_trabajo x WHERE x.contacto = c.contacto) AS alta
        FROM contratos_trabajo c, periodo p
        WHERE c.inicio <= p.al AND (c.fin IS NULL OR c.fin >= p.del)
        ORDER BY c.contacto, c.inicio DESC, c.id DESC
    ), pagado AS (
        SELECT m.empleado,
               sum(m.monto) FILTER (WHERE m.subtotal = 'percepciones' AND m.grupo NOT IN ('Bonificación', 'Aguinaldo', 'Bono 14')) AS ordinario,
               sum(m.monto) FILTER (WHERE m.grupo = 'Bonificación') AS bonificacion
        FROM periodo p, conta.montos_boletas(p.del, p.al) m
        GROUP BY m.empleado
    ), proyeccion AS (
        SELECT k.contacto, k.alta, coalesce(k.sueldo_base, 0) AS sueldo,
               coalesce(pg.ordinario, 0) + coalesce(k.sueldo_base, 0) * (12 - p_mes) AS ingresos,
               greatest(coalesce(pg.bonificacion, 0) + coalesce(k.bonificacion, 0) * (12 - p_mes) - p_bonificacion * 12, 0) AS otros
        FROM contratos k LEFT JOIN pagado pg ON pg.empleado = k.contacto
    )
    SELECT replace(c.nit, '-', '')::varchar, nombre_cliente(c.nombres, c.apellidos, NULL), y.alta,
           round(y.ingresos, 2), y.sueldo, y.sueldo, round(y.otros, 2), round(y.ingresos * p_igss, 2),
           (SELECT p.al FROM periodo p)
    FROM proyeccion y JOIN contactos c ON c.id = y.contacto
    ORDER BY 2
$$;

-- ISR withheld on the slips of month p_mes of year p_anio: the taxed base (earnings less the
-- bonus, aguinaldo and bono 14) and the tax withheld, by slip.
CREATE FUNCTION retenciones_isr_empleados(p_anio integer, p_mes integer)
RETURNS TABLE (nit_empleado varchar, base_gravada numeric, retenido numeric, fecha_retencion date)
LANGUAGE sql STABLE AS $$
    SELECT replace(c.nit, '-', '')::varchar,
           coalesce(sum(m.monto) FILTER (WHERE m.subtotal = 'percepciones' AND m.grupo NOT IN ('Bonificación', 'Aguinaldo', 'Bono 14')), 0),
           sum(m.monto) FILTER (WHERE m.grupo = 'ISR'),
           m.fecha
    FROM conta.montos_boletas(make_date(p_anio, p_mes, 1), (make_date(p_anio, p_mes, 1) + interval '1 month - 1 day')::date) m
         JOIN contactos c ON c.id = m.empleado
    GROUP BY m.boleta, c.nit, m.fecha
    HAVING sum(m.monto) FILTER (WHERE m.grupo = 'ISR') > 0
    ORDER BY m.fecha, 1
$$;

-- Books ---------------------------------------------------------------------------------------

-- General ledger of [del, al]: each account (with its sub-accounts) with movement or balance,
-- its opening balance, debits, credits and closing balance.
CREATE FUNCTION mayor_general(p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, nivel integer, saldo_inicial numeric, debe numeric,
               haber numeric, saldo_final numeric)
LANGUAGE sql STABLE AS $$
    WITH ini AS (SELECT * FROM conta.sumas(date_trunc('year', p_del)::date, p_del - 1, p_fiscal, p_escenario)),
         mov AS (SELECT * FROM conta.sumas(p_del, p_al, p_fiscal, p_escenario))
    SELECT c.id, c.codigo, c.nombre, c.nivel, x.inicial, coalesce(m.debe, 0), coalesce(m.haber, 0),
           x.inicial + CASE WHEN c.saldo = 'H' THEN coalesce(m.haber - m.debe, 0) ELSE coalesce(m.debe - m.haber, 0) END
    FROM conta.cuentas c
         LEFT JOIN mov m ON m.cuenta = c.id
         LEFT JOIN ini i ON i.cuenta = c.id,
         LATERAL (SELECT CASE WHEN extract(doy FROM p_del) = 1 THEN 0
                              WHEN c.saldo = 'H' THEN coalesce(i.haber - i.debe, 0)
                              ELSE coalesce(i.debe - i.haber, 0) END AS inicial) x
    WHERE m.cuenta IS NOT NULL OR x.inicial <> 0
    ORDER BY c.codigo
$$;

-- The same with every line of each account that receives movement and its running balance.
CREATE FUNCTION mayor_general_detallado(p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (id integer, codigo varchar, nombre varchar, saldo_inicial numeric, fecha date, tipo_documento integer,
               numero varchar, descripcion text, debe numeric, haber numeric, saldo numeric)
LANGUAGE sql STABLE AS $$
    SELECT g.id, g.codigo, g.nombre, g.saldo_inicial, m.fecha, m.tipodoc, m.numero, m.descripcion, m.debe, m.haber,
           g.saldo_inicial + sum(CASE WHEN c.saldo = 'H' THEN m.haber - m.debe ELSE m.debe - m.haber END)
                                 OVER (PARTITION BY g.id ORDER BY m.fecha, m.numero, m.linea)
    FROM mayor_general(p_del, p_al, p_fiscal, p_escenario) g
         JOIN cuentas_contables c ON c.id = g.id
         LEFT JOIN LATERAL mayor_cuenta_contable(g.id, p_del, p_al, p_fiscal, p_escenario) m ON true
    WHERE NOT EXISTS (SELECT 1 FROM relaciones r WHERE r.padre = g.id AND r.nivel > 0)
    ORDER BY g.codigo, m.fecha, m.numero, m.linea
$$;

-- Journal of [del, al]: every document's lines, by date and document.
CREATE FUNCTION conta.libro_diario(p_del date, p_al date, p_fiscal boolean, p_escenario text)
RETURNS TABLE (fecha date, tipo_documento integer, documento integer, numero varchar, concepto text,
               codigo varchar, cuenta varchar, descripcion text, debe numeric, haber numeric)
LANGUAGE sql STABLE AS $$
    SELECT m.fecha, m.tipo_documento, m.padre, m.numero,
           coalesce(nullif(m.concepto, ''), m.nombre)::text, c.codigo, c.nombre, m.descripcion, m.debe, m.haber
    FROM conta.movimientos(p_del, p_al, p_fiscal, p_escenario) m
         JOIN cuentas_contables c ON c.id = m.cuenta_contable
    ORDER BY m.fecha, m.tipo_documento, m.numero, m.padre, m.haber <> 0, m.id
$$;

-- Documents of the accounting types that have no entry lines.
CREATE VIEW documentos_sin_partida AS
SELECT d.id, d.tipo_documento, d.tabla, d.serie, d.numero, d.nombre, d.concepto, d.fecha,
       d.tipo_documento || ',' || d.id AS hyperlink
FROM documentos d
WHERE NOT d.anulado
  AND NOT EXISTS (SELECT 1 FROM lineas_documentos l WHERE l.padre = d.id AND l.tabla = d.tabla);

-- Documents whose entry does not balance.
CREATE VIEW polizas_descuadradas AS
SELECT l.padre AS id, l.tipo_documento, l.tabla, l.numero, l.nombre, l.concepto, l.fecha,
       sum(l.debe) AS debe, sum(l.haber) AS haber, sum(l.debe) - sum(l.haber) AS diferencia
FROM lineas_documentos l
WHERE NOT l.anulado
GROUP BY l.padre, l.tipo_documento, l.tabla, l.numero, l.nombre, l.concepto, l.fecha
HAVING sum(l.debe) <> sum(l.haber);

-- Layout of the income statement (report -1 prints with format 140).
INSERT INTO formatos (tipodoc, nombre, formato_original)
SELECT '140', 'Estado de resultados', '<Report Name="140"/>'
WHERE NOT EXISTS (SELECT 1 FROM formatos WHERE tipodoc = '140');

-- An account (or a sub-account of the branch being deleted) that has entry lines cannot be
-- deleted: the lines would lose their account.
CREATE FUNCTION conta.cuentas_contables_antes_de_eliminar() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    IF EXISTS (SELECT 1 FROM lineas WHERE cuenta_contable = OLD.id) THEN
        RAISE EXCEPTION USING ERRCODE = '23503',
            MESSAGE = format('La cuenta %s %s tiene movimientos y no se puede eliminar.', OLD.codigo, OLD.nombre);
    END IF;
    RETURN OLD;
END
$$;
CREATE TRIGGER antes_de_eliminar BEFORE DELETE ON cuentas_contables
FOR EACH ROW EXECUTE FUNCTION conta.cuentas_contables_antes_de_eliminar();
