-- Accounting and payroll (conta): tables, sequences and seed rows.
-- Views, functions, and the joining of other areas' entry-line tables to "lineas", are in
-- 84_conta_funciones.sql, which loads after every table exists.

-- Chart of accounts. relaciones keeps one row per ancestor/descendant pair (nivel 0 is the
-- account itself, 1 its parent, ...), so a branch is "every hijo of padre X".
CREATE TABLE cuentas_contables (
    id serial PRIMARY KEY,
    codigo varchar NOT NULL UNIQUE,
    nombre varchar NOT NULL,
    saldo character(1) NOT NULL DEFAULT 'D' CHECK (saldo IN ('D', 'H')),
    balance boolean NOT NULL DEFAULT true,
    activo boolean NOT NULL DEFAULT true,
    recibe_movimiento boolean NOT NULL DEFAULT true
);
-- The name is unique as the code is (EditarCuentaContable: "Código o Nombre de la cuenta ya existe").
CREATE UNIQUE INDEX cuentas_contables_nombre_key ON cuentas_contables (nombre);

CREATE TABLE relaciones (
    id serial PRIMARY KEY,
    padre integer NOT NULL REFERENCES cuentas_contables ON DELETE CASCADE,
    hijo integer NOT NULL REFERENCES cuentas_contables ON DELETE CASCADE,
    nivel integer NOT NULL,
    UNIQUE (padre, hijo)
);

-- Ids of the documents that carry an entry (polizas, boletas_sueldos), so that a line's padre
-- names one document.
CREATE SEQUENCE documentos_id_seq;

-- Parent of every document's entry lines (lineas_polizas, lineas_partidas_*). BaseLineaPoliza
-- reads each new id from lineas_id_seq.
CREATE SEQUENCE lineas_id_seq;
CREATE TABLE lineas (
    id integer NOT NULL DEFAULT nextval('lineas_id_seq'),
    padre integer,
    cuenta_contable integer,
    debe numeric(14,2) DEFAULT 0,
    haber numeric(14,2) DEFAULT 0,
    descripcion text
);

-- Journal entries (tipo_documento 10).
CREATE TABLE polizas (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer DEFAULT 10,
    serie varchar,
    numero varchar,
    nombre varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric DEFAULT 0,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    es_presupuesto boolean DEFAULT false,
    escenario varchar,
    empresa integer,
    usuario varchar DEFAULT current_user,
    rubro_proyecto integer
);

CREATE TABLE lineas_polizas (
    PRIMARY KEY (id),
    FOREIGN KEY (padre) REFERENCES polizas ON DELETE CASCADE
) INHERITS (lineas);
CREATE INDEX ON lineas_polizas (padre);

-- Account associations of categories and products; bank accounts are in 30_bancos.sql. All three
-- share asociaciones_id_seq, and the list shows them together.
CREATE SEQUENCE IF NOT EXISTS asociaciones_id_seq;
CREATE TABLE asociaciones_categorias (
    id integer PRIMARY KEY DEFAULT nextval('asociaciones_id_seq'),
    categoria varchar NOT NULL UNIQUE,
    cuenta_contable integer REFERENCES cuentas_contables ON DELETE CASCADE
);
CREATE TABLE asociaciones_productos (
    id integer PRIMARY KEY DEFAULT nextval('asociaciones_id_seq'),
    producto integer NOT NULL UNIQUE,
    cuenta_contable integer REFERENCES cuentas_contables ON DELETE CASCADE
);

-- The one row (id 1) of default accounts used by the automatic entries.
CREATE TABLE asociaciones_generales (
    id serial PRIMARY KEY,
    aguinaldo integer, bonificaciones integer, bono14 integer, caja integer, comisiones integer,
    compra_mercaderia integer, cuentas_cobrar integer, cuentas_pagar integer,
    cuotas_patronales_por_pagar integer, descuentos integer, exento integer, horas_dobles integer,
    horas_extra integer, igss integer, igss_patronal integer, intecap integer, inventario integer,
    irtra integer, isr integer, iva_cobrar integer, iva_pagar integer, otras_retenciones integer,
    otros_descuentos integer, otros_gastos integer, otros_ingresos integer, pasivo_laboral integer,
    provision_aguinaldo integer, provision_bono14 integer, provision_pasivo_laboral integer,
    provisiones_aguinaldo integer, provisiones_bono14 integer, resultados integer, sueldos integer,
    sueldos_por_pagar integer, ventas integer
);
INSERT INTO asociaciones_generales (id) VALUES (1);
SELECT setval('asociaciones_generales_id_seq', 1);

-- Custom accounting reports: headings (titulos) and the accounts under each heading. The reports
-- themselves are conta.reportes (00_core.sql); report -1 is the income-statement structure.
CREATE TABLE conta.reportes_titulos (
    id serial PRIMARY KEY,
    reporte integer NOT NULL REFERENCES conta.reportes ON DELETE CASCADE,
    orden integer,
    nombre character varying,
    operacion character varying,
    tipo_monto text DEFAULT 'saldo',
    ocultar_cuentas boolean DEFAULT false,
    mostrar_sin_movimiento boolean DEFAULT false,
    UNIQUE (reporte, orden)
);
CREATE SEQUENCE reportes_cuentas_titulos_id_seq;
CREATE TABLE conta.reportes_cuentas_titulos (
    id integer PRIMARY KEY DEFAULT nextval('reportes_cuentas_titulos_id_seq'),
    titulo integer NOT NULL REFERENCES conta.reportes_titulos ON DELETE CASCADE,
    cuenta_contable integer NOT NULL REFERENCES cuentas_contables ON DELETE CASCADE,
    UNIQUE (titulo, cuenta_contable)
);

-- The income-statement structure as EditarEncabezadoEstadoResultados edits it: header lines
-- (their order is unique, the formula operacion, the cost-of-sales line) and the accounts under
-- each line (inventario marks an inventory account).
CREATE SEQUENCE estructura_reportes_contables_id_seq;
CREATE TABLE estructura_estado_resultados (
    id integer PRIMARY KEY DEFAULT nextval('estructura_reportes_contables_id_seq'),
    orden integer UNIQUE,
    titulo character varying(200),
    operacion character varying(200),
    costo_de_ventas boolean NOT NULL DEFAULT false
);
CREATE SEQUENCE detalle_reportes_contables_id_seq;
CREATE TABLE detalle_estado_resultados (
    id integer PRIMARY KEY DEFAULT nextval('detalle_reportes_contables_id_seq'),
    item_reporte integer NOT NULL REFERENCES estructura_estado_resultados ON DELETE CASCADE,
    cuenta_contable integer NOT NULL REFERENCES cuentas_contables ON DELETE CASCADE,
    inventario boolean NOT NULL DEFAULT false,
    UNIQUE (item_reporte, cuenta_contable)
);

-- Salary slips (tipo_documento 24) and their lines, by group.
CREATE TABLE boletas_sueldos (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer DEFAULT 24,
    serie varchar,
    numero varchar,
    nombre varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric DEFAULT 0,
    monto_pago numeric DEFAULT 0,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    escenario varchar,
    usuario varchar DEFAULT current_user,
    rubro_proyecto integer,
    empleado integer,
    contrato integer,
    nomina varchar,
    anticipo integer,
    pago_desde date,
    pago_hasta date,
    dias_trabajados integer,
    dias_vacaciones integer,
    horas_ordinarias numeric,
    horas_extra numeric,
    horas_dobles numeric
);
-- Slips are numbered in one sequence (BoletaSueldo.siguiente), editor and payroll alike.
CREATE UNIQUE INDEX boletas_sueldos_numero_key ON boletas_sueldos (numero);

CREATE TABLE grupos_lineas_boletas_sueldos (
    grupo varchar PRIMARY KEY,
    subtotal varchar NOT NULL CHECK (subtotal IN ('percepciones', 'deducciones', 'retenciones', 'gastos')),
    orden integer
);
INSERT INTO grupos_lineas_boletas_sueldos (grupo, subtotal, orden) VALUES
    ('Sueldo', 'percepciones', 1), ('Bonificación', 'percepciones', 2),
    ('Comisiones', 'percepciones', 3), ('Horas Extra', 'percepciones', 4),
    ('Horas Dobles', 'percepciones', 5), ('Aguinaldo', 'percepciones', 6),
    ('Bono 14', 'percepciones', 7), ('Otros ingresos', 'percepciones', 8),
    ('Descuento', 'deducciones', 1), ('Otros descuentos', 'deducciones', 2),
    ('IGSS', 'retenciones', 1), ('ISR', 'retenciones', 2), ('Otras retenciones', 'retenciones', 3),
    ('IGSS Patronal', 'gastos', 1), ('IRTRA', 'gastos', 2), ('INTECAP', 'gastos', 3),
    ('Pasivo Laboral', 'gastos', 4), ('Provisión Aguinaldo', 'gastos', 5),
    ('Provisión Bono 14', 'gastos', 6), ('Otros gastos', 'gastos', 7);

CREATE TABLE lineas_boletas_sueldos (
    id serial PRIMARY KEY,
    boleta_sueldo integer NOT NULL REFERENCES boletas_sueldos ON DELETE CASCADE,
    grupo varchar REFERENCES grupos_lineas_boletas_sueldos,
    descripcion text,
    percepciones numeric,
    deducciones numeric,
    retenciones numeric,
    gastos numeric
);

CREATE TABLE lineas_partidas_boletas_sueldos (
    PRIMARY KEY (id),
    FOREIGN KEY (padre) REFERENCES boletas_sueldos ON DELETE CASCADE
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_boletas_sueldos (padre);

CREATE TABLE boletas_sueldos_proyectos (
    id serial PRIMARY KEY,
    boleta_sueldo integer REFERENCES boletas_sueldos ON DELETE CASCADE,
    proyecto integer,
    monto numeric
);

CREATE TABLE boletas_sueldos_anticipos (
    id serial PRIMARY KEY,
    serie varchar,
    numero varchar,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    empleado integer,
    monto numeric,
    descripcion varchar,
    boleta_sueldo integer,
    usuario varchar DEFAULT current_user
);

-- Vacations, IGSS leave and IGSS suspension (tipo).
CREATE TABLE boletas_ausencias (
    id serial PRIMARY KEY,
    tipo varchar NOT NULL,
    serie varchar,
    numero varchar,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    empleado integer,
    desde date,
    hasta date,
    cantidad numeric,
    descripcion text,
    usuario varchar DEFAULT current_user
);

-- Loans to employees or third parties, their instalments, and the receipts that repay them.
CREATE TABLE prestamos_terceros (
    id serial PRIMARY KEY,
    numero varchar,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    contacto integer,
    monto numeric,
    cuotas integer,
    primera_cuota date,
    descontar_nomina boolean DEFAULT false,
    descripcion text,
    usuario varchar DEFAULT current_user
);

CREATE TABLE prestamos_terceros_recibos (
    id serial PRIMARY KEY,
    numero varchar,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    contacto integer,
    monto numeric,
    observaciones varchar,
    usuario varchar DEFAULT current_user
);

CREATE TABLE lineas_prestamos_terceros (
    id serial PRIMARY KEY,
    prestamo_terceros integer NOT NULL REFERENCES prestamos_terceros ON DELETE CASCADE,
    fecha date,
    monto numeric,
    boleta_sueldo integer REFERENCES boletas_sueldos ON DELETE SET NULL,
    recibo integer REFERENCES prestamos_terceros_recibos ON DELETE SET NULL
);

-- Bank transactions that pay slips and advances (loans: 30_bancos.sql).
CREATE TABLE transacciones_boletas_sueldos (
    id serial PRIMARY KEY,
    transaccion integer,
    boleta_sueldo integer REFERENCES boletas_sueldos ON DELETE CASCADE,
    monto numeric
);
CREATE TABLE transacciones_boletas_sueldos_anticipos (
    id serial PRIMARY KEY,
    transaccion integer,
    boleta_sueldo_anticipo integer REFERENCES boletas_sueldos_anticipos ON DELETE CASCADE,
    monto numeric
);

-- Work contracts, their weekly schedule and the working-day types.
CREATE TABLE jornadas_trabajo (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    inicio time,
    fin time,
    max_dia integer,
    max_semana integer
);
INSERT INTO jornadas_trabajo (nombre, inicio, fin, max_dia, max_semana) VALUES
    ('Diurna', '06:00', '18:00', 8, 48),
    ('Nocturna', '18:00', '06:00', 6, 36),
    ('Mixta', '06:00', '22:00', 7, 42);

CREATE TABLE contratos_trabajo (
    id serial PRIMARY KEY,
    numero varchar,
    contacto integer,
    fecha_creacion date DEFAULT current_date,
    inicio date,
    fin date,
    operador varchar DEFAULT current_user,
    nombre_empresa varchar, direccion_empresa text, nombre_representante varchar,
    edad_representante integer, sexo_representante varchar, estado_representante varchar,
    nacionalidad_representante varchar, dpi_representante varchar,
    municipio_dpi_representante integer, numero_nombramiento text, folio_nombramiento text,
    libro_nombramiento text,
    nombre_empleado varchar, edad_empleado integer, sexo_empleado varchar, estado_empleado varchar,
    nacionalidad_empleado varchar, dpi_empleado varchar, municipio_dpi_empleado integer,
    direccion_empleado varchar,
    nombre_puesto varchar, servicios_a_prestar text, direccion_labores text,
    jornada integer REFERENCES jornadas_trabajo,
    sueldo_base numeric, bonificacion numeric, forma_de_pago varchar, frecuencia_pago varchar,
    frecuencia_semana integer, frecuencia_quincena1 integer, frecuencia_quincena2 integer,
    frecuencia_mensual integer, frecuencia_fin_vigencia boolean DEFAULT false,
    septimo integer, dias_vacaciones_anuales integer,
    formato_impresion text
);

CREATE TABLE horarios_contrato_trabajo (
    id serial PRIMARY KEY,
    contrato integer NOT NULL REFERENCES contratos_trabajo ON DELETE CASCADE,
    lunes_inicio time, lunes_fin time, lunes_horas_descanso numeric,
    martes_inicio time, martes_fin time, martes_horas_descanso numeric,
    miercoles_inicio time, miercoles_fin time, miercoles_horas_descanso numeric,
    jueves_inicio time, jueves_fin time, jueves_horas_descanso numeric,
    viernes_inicio time, viernes_fin time, viernes_horas_descanso numeric,
    sabado_inicio time, sabado_fin time, sabado_horas_descanso numeric,
    domingo_inicio time, domingo_fin time, domingo_horas_descanso numeric
);

-- The income statement (report -1, EERR): three headings to which the user adds the accounts.
INSERT INTO conta.reportes (id, nombre, descripcion, cantidad_columnas, fiscal, mostrar_firma_contador, totales_al_inicio)
VALUES (-1, 'Estado de Resultados', 'Estructura del estado de resultados', 1, false, true, false);
INSERT INTO conta.reportes_titulos (reporte, orden, nombre, operacion) VALUES
    (-1, 1, 'Ingresos', NULL),
    (-1, 2, 'Costos y gastos', NULL),
    (-1, 3, 'Resultado del ejercicio', '1-2');

-- Personal titles offered for contacts (Titulo).
CREATE TABLE titulos (
    id varchar PRIMARY KEY
);
INSERT INTO titulos (id) VALUES ('Sr.'), ('Sra.'), ('Srita.'), ('Lic.'), ('Licda.'), ('Ing.'), ('Inga.'), ('Dr.'), ('Dra.'), ('Arq.');
