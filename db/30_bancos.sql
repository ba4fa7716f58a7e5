-- Banks, funds, bank transactions, projects and work sheets: tables, sequences and seed rows.
-- Columns come from the <Prop> attributes of the classes and from the SQL that reads them.
-- Foreign keys, views and functions are in 83_bancos_funciones.sql.

CREATE SCHEMA IF NOT EXISTS referencias;

CREATE TABLE monedas (
    id serial PRIMARY KEY,
    singular varchar,
    plural varchar,
    abreviatura varchar,
    signo bpchar(3)
);
INSERT INTO monedas (id, singular, plural, abreviatura, signo) VALUES
    (1, 'QUETZAL', 'QUETZALES', 'GTQ', 'Q'),
    (2, 'DÓLAR', 'DÓLARES', 'USD', '$');
SELECT setval('monedas_id_seq', 2);

CREATE TABLE bancos (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    abreviatura varchar NOT NULL
);

CREATE TABLE cuentas_bancarias (
    id serial PRIMARY KEY,
    banco integer NOT NULL,
    empresa integer,
    fiscal boolean NOT NULL DEFAULT false,
    formato_cheques text,
    formato_otros text,
    moneda integer NOT NULL DEFAULT 1,
    nombre varchar,
    numero varchar NOT NULL,
    orden integer
);

-- asociaciones_id_seq is shared with the other asociaciones_* tables.
CREATE SEQUENCE IF NOT EXISTS asociaciones_id_seq;
CREATE TABLE asociaciones_cuentas_bancarias (
    id integer PRIMARY KEY DEFAULT nextval('asociaciones_id_seq'),
    cuenta_bancaria integer NOT NULL UNIQUE,
    cuenta_contable integer
);

-- tipo is 'ingresos' or 'egresos'. -1 and -2 receive the transactions of deleted categories.
CREATE TABLE categorias_transacciones (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    tipo varchar NOT NULL CHECK (tipo IN ('ingresos', 'egresos'))
);
INSERT INTO categorias_transacciones (id, nombre, tipo) VALUES
    (-1, 'NO ASIGNADA', 'ingresos'),
    (-2, 'NO ASIGNADA', 'egresos');

-- tipo_documento 5 cheque, 6 depósito, 7 débito, 8 crédito (tipos_documento.saldo gives the sign).
-- Their id comes from documentos_id_seq (set in 83), shared by every document with entry lines.
CREATE TABLE transacciones (
    id integer PRIMARY KEY,
    cuenta_bancaria integer NOT NULL,
    tipo_documento integer NOT NULL,
    serie varchar,
    numero varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date,
    nombre varchar,
    concepto varchar,
    monto numeric(14,2) NOT NULL DEFAULT 0,
    anulado boolean NOT NULL DEFAULT false,
    conciliada boolean NOT NULL DEFAULT false,
    impresa boolean NOT NULL DEFAULT false,
    categoria integer,
    fiscal boolean NOT NULL DEFAULT false,
    usuario varchar DEFAULT current_user,
    tasa_dolares numeric(12,6) DEFAULT 1,
    rubro_proyecto integer
);
-- A cheque's or deposit's number once per account (EditarTransaccion, numbered by
-- Transaccion.siguiente). Debits and credits are left out: the bank statement import writes the
-- statement's references, which may repeat.
CREATE UNIQUE INDEX transacciones_cuenta_bancaria_tipo_documento_numero_key ON transacciones (cuenta_bancaria, tipo_documento, numero)
    WHERE tipo_documento IN (5, 6);

-- Journal lines of a transaction; the id comes from the shared lineas_id_seq (set in 83).
CREATE TABLE lineas_partidas_transacciones (
    id integer PRIMARY KEY,
    padre integer NOT NULL,
    cuenta_contable integer,
    debe numeric(14,2) DEFAULT 0,
    haber numeric(14,2) DEFAULT 0,
    descripcion text
);

CREATE TABLE transacciones_proyectos (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    proyecto integer NOT NULL,
    monto numeric(14,2)
);

CREATE TABLE transacciones_recibos_cuenta_ajena (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    recibo integer NOT NULL,
    monto numeric(14,2)
);

CREATE TABLE transacciones_prestamos_terceros (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    prestamo_terceros integer NOT NULL,
    monto numeric(14,2)
);

CREATE TABLE transacciones_prestamos_terceros_recibos (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    recibo integer NOT NULL,
    monto numeric(14,2)
);

CREATE TABLE lineas_cheques (
    id serial PRIMARY KEY,
    cheque integer NOT NULL,
    compra integer,
    monto numeric(14,2)
);

CREATE TABLE fondos_bancos (
    id serial PRIMARY KEY,
    codigo text NOT NULL UNIQUE,
    nombre text,
    contacto integer,
    moneda integer NOT NULL DEFAULT 1,
    fecha_inicio date,
    fecha_estimada_fin date,
    fecha_fin date,
    observaciones text
);

CREATE TABLE fondos_bancos_lineas (
    id serial PRIMARY KEY,
    fondo_bancos integer NOT NULL,
    transaccion integer NOT NULL,
    monto numeric(14,2),
    monto_dolares numeric(14,2),
    observaciones text
);

-- Projects ----------------------------------------------------------------------------------

CREATE TABLE proyectos (
    id serial PRIMARY KEY,
    codigo varchar NOT NULL UNIQUE,
    descripcion varchar,
    cliente integer,
    vendedor integer,
    supervisor integer,
    vehiculo integer,
    siguiente integer,
    nombre_contacto varchar,
    datos_contacto text,
    datos_aseguradora text,
    recorrido varchar,
    notas text,
    fecha_inicio date,
    fecha_estimada_fin date,
    fecha_fin date,
    fecha_fin_trabajo date,
    fecha_vence date,
    comision_presupuesto numeric(14,2),
    utilidad_presupuesto numeric(14,2),
    iva_presupuesto numeric(14,2),
    isr_presupuesto numeric(14,2),
    fijos_presupuesto numeric(14,2),
    precio_presupuesto numeric(14,2),
    comision_vendedor numeric(14,2),
    comision_supervisor numeric(14,2)
);

-- Cost headings; 0 (NINGUNO) is what a document gets when no heading is chosen.
CREATE TABLE rubros_proyectos (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    orden integer,
    tipo text
);
INSERT INTO rubros_proyectos (id, nombre, orden, tipo) VALUES
    (0, 'NINGUNO', 0, NULL),
    (1, 'MANO DE OBRA', 1, 'MANO DE OBRA'),
    (2, 'MATERIALES', 2, 'MATERIALES'),
    (3, 'GASTOS', 3, 'GASTOS'),
    (4, 'IMPUESTOS', 4, 'IMPUESTOS');
SELECT setval('rubros_proyectos_id_seq', 4);

CREATE TABLE rubros_presupuestos_proyecto (
    id integer PRIMARY KEY,
    nombre varchar NOT NULL,
    es_ingreso boolean NOT NULL DEFAULT false
);

CREATE TABLE lineas_presupuestos_proyecto (
    id serial PRIMARY KEY,
    proyecto integer NOT NULL,
    rubro integer,
    fecha date,
    descripcion varchar,
    producto_materiales integer,
    categoria_servicios integer,
    categoria_gastos integer,
    cantidad numeric(14,4),
    costo numeric(14,4)
);

CREATE TABLE polizas_proyectos (
    id serial PRIMARY KEY,
    poliza integer NOT NULL,
    proyecto integer NOT NULL,
    monto numeric(14,2)
);

CREATE TABLE contratos_detalle (
    id serial PRIMARY KEY,
    contrato integer NOT NULL,
    producto integer,
    cantidad numeric(14,4),
    descripcion text,
    monto numeric(14,2),
    monto_descontado numeric(14,2)
);

-- Services for work sheets ---------------------------------------------------------------------

CREATE TABLE tipos_servicio (
    id integer PRIMARY KEY,
    nombre varchar NOT NULL,
    orden integer
);
CREATE SEQUENCE tipos_servicios_id_seq OWNED BY tipos_servicio.id;
ALTER TABLE tipos_servicio ALTER id SET DEFAULT nextval('tipos_servicios_id_seq');

-- A service category is a product (servicio) used as a rate on work sheets.
CREATE TABLE categorias_servicios (
    id serial PRIMARY KEY,
    servicio integer NOT NULL,
    orden integer
);
CREATE UNIQUE INDEX categorias_servicios_servicio_key ON categorias_servicios (servicio);

CREATE TABLE encargados_servicios (
    id serial PRIMARY KEY,
    contacto integer NOT NULL,
    ordinarias integer,
    dobles integer,
    extras integer,
    orden integer,
    desactivado boolean NOT NULL DEFAULT false
);
CREATE UNIQUE INDEX encargados_servicios_contacto_key ON encargados_servicios (contacto);

CREATE TABLE hojas_trabajo (
    id serial PRIMARY KEY,
    numero varchar,
    tipo_documento integer DEFAULT 29,
    proyecto integer,
    rubro_proyecto integer,
    cliente integer,
    encargado integer,
    servicio integer,
    cotizacion integer,
    venta integer,
    descripcion text,
    notas text,
    fecha_emision date,
    fecha_operacion date,
    fecha_fin date,
    hora_inicio time,
    hora_fin time,
    horas numeric(10,2),
    costo_servicio numeric(14,2),
    precio_servicio numeric(14,2),
    cerrada boolean NOT NULL DEFAULT false,
    cobrada boolean NOT NULL DEFAULT false,
    cotizar boolean NOT NULL DEFAULT false,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX hojas_trabajo_numero_key ON hojas_trabajo (numero);

CREATE TABLE referencias.codigos (
    id serial PRIMARY KEY,
    tipo integer NOT NULL,
    codigo text NOT NULL,
    descripcion text,
    notas text,
    encargado integer,
    desactivado boolean NOT NULL DEFAULT false,
    UNIQUE (tipo, codigo)
);

CREATE TABLE referencias.unidades_hojas (
    id serial PRIMARY KEY,
    hoja_trabajo integer NOT NULL,
    unidad integer NOT NULL,
    UNIQUE (hoja_trabajo, unidad)
);

-- Months and payroll settings --------------------------------------------------------------------

CREATE TABLE meses_abiertos (
    id serial PRIMARY KEY,
    annio integer NOT NULL,
    mes integer NOT NULL CHECK (mes BETWEEN 1 AND 12),
    UNIQUE (annio, mes)
);
-- The months of the year the database is created in, and of the year before, start open.
INSERT INTO meses_abiertos (annio, mes)
SELECT y, m FROM generate_series(extract(year FROM current_date)::int - 1, extract(year FROM current_date)::int) y,
    generate_series(1, 12) m;

CREATE TABLE configuracion_nomina (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    formato text,
    igss numeric(8,4),
    igss_patronal numeric(8,4),
    intecap numeric(8,4),
    irtra numeric(8,4),
    pasivo numeric(8,4),
    provision_aguinaldo numeric(8,4),
    provision_bono14 numeric(8,4),
    col_sueldo boolean DEFAULT true,
    col_bonificacion boolean DEFAULT true,
    col_comisiones boolean DEFAULT false,
    col_horas_extra boolean DEFAULT false,
    col_horas_dobles boolean DEFAULT false,
    col_otros_ingresos boolean DEFAULT false,
    col_aguinaldo boolean DEFAULT false,
    col_bono14 boolean DEFAULT false,
    col_igss boolean DEFAULT true,
    col_isr boolean DEFAULT false,
    col_descuentos boolean DEFAULT false,
    col_otros_descuentos boolean DEFAULT false,
    col_otras_retenciones boolean DEFAULT false,
    col_igss_patronal boolean DEFAULT false,
    col_intecap boolean DEFAULT false,
    col_irtra boolean DEFAULT false,
    col_pasivo_laboral boolean DEFAULT false,
    col_provision_aguinaldo boolean DEFAULT false,
    col_provision_bono14 boolean DEFAULT false,
    col_otros_gastos boolean DEFAULT false
);
