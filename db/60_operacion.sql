-- Operacion: purchases, expenses, supplier notes, purchase orders, withholdings, import profiles;
-- the document types and VAT books they use. Views, functions and triggers are in
-- 86_operacion_funciones.sql. Document ids come from documentos_id_seq (40_conta.sql) and entry
-- lines become children of "lineas" (84_conta_funciones.sql).

-- Document types (TiposDocumento). modulo groups them for the lists (TipoDocumento.lista_*),
-- saldo is the sign of the document for the one who keeps the books.
CREATE TABLE tipos_documento (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    abreviatura varchar,
    saldo integer DEFAULT 0,
    modulo varchar,
    orden integer DEFAULT 0,
    lleva_iva boolean DEFAULT false
);
INSERT INTO tipos_documento (id, nombre, abreviatura, saldo, modulo, orden, lleva_iva) VALUES
    (1, 'Factura', 'FAC', 1, 'Ventas', 1, true),
    (2, 'Recibo', 'REC', 1, 'Ventas', 2, false),
    (3, 'Recibo', 'REC', -1, 'compras', 2, false),
    (4, 'Factura', 'FAC', -1, 'compras', 1, true),
    (9, 'Nota de Crédito Venta', 'NC', -1, 'Notas Ventas', 1, true),
    (10, 'Póliza', 'POL', 0, 'contabilidad', 1, false),
    (11, 'Retención IVA Recibida', 'RIVA', 1, 'retenciones', 1, false),
    (12, 'Nota de Crédito', 'NCP', 1, 'Notas Proveedores', 1, true),
    (13, 'Nota de Débito', 'NDP', -1, 'Notas Proveedores', 2, true),
    (14, 'Póliza de Importación', 'DUA', -1, 'compras', 3, true),
    (15, 'Cotización', 'COT', 0, 'cotizaciones', 1, true),
    (16, 'Retención ISR Recibida', 'RISR', 1, 'retenciones', 2, false),
    (17, 'Retención ISR Emitida', 'RISRE', -1, 'retenciones', 3, false),
    (18, 'Venta en Dólares', 'VD', 1, 'ventas_dolares', 1, false),
    (19, 'Compra en Dólares', 'CD', -1, 'compras_dolares', 1, false),
    (20, 'Retención ISR No Residentes', 'RISRNR', -1, 'retenciones', 5, false),
    (21, 'Factura Especial', 'FE', -1, 'compras', 4, true),
    (22, 'Retención IVA Emitida', 'RIVAE', -1, 'retenciones', 4, false),
    (23, 'Orden de Compra', 'OC', 0, 'ordenes_compra', 1, true),
    (24, 'Boleta de Pago de Sueldo', 'BPS', -1, 'nomina', 1, false),
    (30, 'FYDUCA', 'FYDUCA', 1, 'Ventas', 3, true),
    (31, 'DTO. 29-89', 'DTO', 1, 'Ventas', 4, false);
SELECT setval('tipos_documento_id_seq', 100);

-- VAT books (LibroIva.Tipos); tipo tells sales books from purchase books.
CREATE TABLE libros_iva (
    id integer PRIMARY KEY,
    nombre varchar NOT NULL,
    tipo varchar NOT NULL
);
INSERT INTO libros_iva (id, nombre, tipo) VALUES
    (0, 'Ninguno', 'ninguno'),
    (1, 'Ventas', 'ventas'),
    (2, 'Ventas de Servicios', 'ventas'),
    (3, 'Compras', 'compras'),
    (4, 'Compras de Servicios', 'compras'),
    (5, 'Importaciones', 'compras'),
    (6, 'Combustible', 'compras'),
    (7, 'Pequeño Contribuyente', 'compras'),
    (8, 'Ventas Exentas', 'ventas'),
    (9, 'Ventas FYDUCA', 'ventas'),
    (10, 'Ventas DTO. 29-89', 'ventas');

-- Expense categories. -1 marks an inventory purchase and 0 an expense without category
-- (Egreso.CompraInventario, Egreso.NoAsignada).
CREATE TABLE egresos (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL UNIQUE
);
INSERT INTO egresos (id, nombre) VALUES (-1, 'COMPRA DE INVENTARIO'), (0, '< NO ASIGNADA >');

-- The series 0 (SerieVenta.NO_ASIGNADA) that a document without one refers to: a purchase made
-- in its editor keeps serie_id 0, and Compra.update checks that its series is active. The series
-- lists skip it (id > 0).
INSERT INTO series (id, serie, nombre) VALUES (0, '< no asignada >', 'NO ASIGNADA');

-- Purchases (es_compra), expenses and special invoices (tipo_documento 21). monto, bienes,
-- combustible and importaciones of a purchase follow its lines (trigger in 86).
CREATE TABLE compras (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer,
    es_compra boolean DEFAULT false,
    serie varchar,
    serie_id integer,
    numero varchar,
    proveedor integer,
    gestor integer,
    nit varchar,
    nombre varchar,
    direccion varchar,
    telefono varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    pago_estimado date,
    vence integer DEFAULT 0,
    concepto varchar,
    egreso integer,
    bodega integer,
    libro_iva integer,
    monto numeric(14,2) DEFAULT 0,
    es_dolarizada boolean DEFAULT false,
    monto_dolares numeric DEFAULT 0,
    tasa_dolares numeric DEFAULT 1,
    bienes numeric(14,2) DEFAULT 0,
    servicios numeric(14,2) DEFAULT 0,
    combustible numeric(14,2) DEFAULT 0,
    importaciones numeric(14,2) DEFAULT 0,
    peqcontrib numeric(14,2) DEFAULT 0,
    exento numeric(14,2) DEFAULT 0,
    iva numeric(6,4) DEFAULT 0,
    isr numeric(6,4) DEFAULT 0,
    retencion integer,
    retencion_isr integer,
    retenido numeric(14,2) DEFAULT 0,
    impresa boolean DEFAULT false,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    escenario varchar,
    empresa integer,
    rubro_proyecto integer,
    usuario varchar DEFAULT current_user
);
CREATE INDEX ON compras (fecha_emision);
-- A supplier's document number is used once per document type (EditarCompra reports the
-- duplicate).
CREATE UNIQUE INDEX compras_documento ON compras (nit, tipo_documento, COALESCE(serie, ''), numero);

-- Lines of a purchase: monto and precio are the line total; orden groups the rows of one line
-- that is spread over several warehouses (EditarLineasCompraSurtir).
CREATE TABLE lineas_compras (
    id serial PRIMARY KEY,
    compra integer NOT NULL REFERENCES compras ON DELETE CASCADE,
    producto integer,
    bodega integer,
    cantidad numeric(14,4) DEFAULT 0,
    unidades_conversion integer,
    cantidad_conversion numeric(14,4) DEFAULT 0,
    monto numeric(14,2) DEFAULT 0,
    monto_anterior numeric(14,2) DEFAULT 0,
    porcentaje_descontado numeric(8,6) DEFAULT 0,
    monto_descontado numeric(14,2) DEFAULT 0,
    precio numeric(14,2) DEFAULT 0,
    orden integer DEFAULT 1,
    observaciones varchar
);
CREATE INDEX ON lineas_compras (compra);

-- Part of an expense's net amount added to the cost of a purchase.
CREATE TABLE compras_gastos_asociados (
    id serial PRIMARY KEY,
    compra integer NOT NULL REFERENCES compras ON DELETE CASCADE,
    gasto integer NOT NULL REFERENCES compras ON DELETE RESTRICT,
    monto numeric(14,2) NOT NULL DEFAULT 0
);

-- Fixed assets bought with a purchase (gasto, mejora and adquisicion amounts).
CREATE TABLE activos_compras (
    id serial PRIMARY KEY,
    compra integer NOT NULL REFERENCES compras ON DELETE CASCADE,
    gasto numeric(14,2) DEFAULT 0,
    mejora numeric(14,2) DEFAULT 0,
    adquisicion numeric(14,2) DEFAULT 0
);

-- An expense split into projects.
CREATE TABLE lineas_gastos (
    id serial PRIMARY KEY,
    compra integer NOT NULL REFERENCES compras ON DELETE CASCADE,
    proyecto integer,
    monto numeric(14,2) DEFAULT 0
);

CREATE TABLE lineas_partidas_compras (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_compras (padre);

-- The bank transactions that pay a purchase (TransaccionCompra).
CREATE TABLE transacciones_compras (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    compra integer NOT NULL REFERENCES compras ON DELETE CASCADE,
    monto numeric(14,2)
);

-- Purchases in dollars. compras_dolares_id_seq follows documentos_id_seq (trigger in 86), so the
-- id CompraDolares reads back is unique among the documents.
CREATE SEQUENCE compras_dolares_id_seq;
CREATE TABLE compras_dolares (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer DEFAULT 19,
    serie varchar,
    numero varchar,
    nombre varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    vence integer DEFAULT 0,
    monto numeric(14,2) DEFAULT 0,
    retencion_isr integer,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT false,
    empresa integer,
    usuario varchar DEFAULT current_user
);

CREATE TABLE lineas_partidas_compras_dolares (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_compras_dolares (padre);

CREATE TABLE transacciones_compras_dolares (
    id serial PRIMARY KEY,
    transaccion integer NOT NULL,
    compra integer NOT NULL REFERENCES compras_dolares ON DELETE CASCADE,
    monto numeric(14,2)
);

-- Supplier credit (12) and debit (13) notes; monto is the sum of the purchases they are linked to.
CREATE TABLE notas_compras (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer,
    serie varchar,
    numero varchar,
    proveedor integer,
    nit varchar,
    nombre varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric(14,2) DEFAULT 0,
    iva numeric(6,4) DEFAULT 0,
    fiscal boolean DEFAULT true,
    anulado boolean DEFAULT false,
    empresa integer,
    rubro_proyecto integer,
    usuario varchar DEFAULT current_user
);

CREATE TABLE lineas_notas_compras (
    id serial PRIMARY KEY,
    nota_compra integer NOT NULL REFERENCES notas_compras ON DELETE CASCADE,
    compra integer NOT NULL REFERENCES compras ON DELETE RESTRICT,
    monto numeric(14,2) DEFAULT 0
);

CREATE TABLE notas_compras_proyectos (
    id serial PRIMARY KEY,
    nota_compra integer NOT NULL REFERENCES notas_compras ON DELETE CASCADE,
    proyecto integer,
    monto numeric(14,2) DEFAULT 0
);

CREATE TABLE lineas_partidas_notas_compras (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_notas_compras (padre);

-- Purchase orders, in quetzales or in dollars at tasa. compra is the purchase that billed it.
CREATE TABLE ordenes_compra (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer DEFAULT 23,
    serie varchar,
    numero varchar,
    proveedor integer,
    nombre_contacto_proveedor varchar,
    telefono_proveedor varchar,
    numero_cotizacion_proveedor varchar,
    fecha_cotizacion_proveedor date,
    referencia varchar,
    concepto text,
    direccion_entrega text,
    terminos_despacho varchar,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    fecha_aprobacion date,
    fecha_envio date,
    fecha_recepcion date,
    fecha_finalizada date,
    fecha_anulada date,
    vence integer DEFAULT 0,
    es_dolarizada boolean DEFAULT false,
    tasa numeric(12,6) DEFAULT 1,
    monto numeric(14,2) DEFAULT 0,
    monto_dolares numeric(14,2) DEFAULT 0,
    otros_gastos numeric(14,2) DEFAULT 0,
    otros_gastos_dolares numeric(14,2) DEFAULT 0,
    compra integer REFERENCES compras ON DELETE RESTRICT,
    impresa boolean DEFAULT false,
    anulado boolean DEFAULT false,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX ordenes_compra_numero_key ON ordenes_compra (numero);

-- Lines of an order. saldo is what is still to be received: the quantity not yet in a purchase
-- (trigger in 86).
CREATE TABLE lineas_ordenes_compra (
    id serial PRIMARY KEY,
    orden_compra integer NOT NULL REFERENCES ordenes_compra ON DELETE CASCADE,
    producto integer,
    descripcion varchar,
    cantidad numeric(14,4) DEFAULT 0,
    monto numeric(14,2) DEFAULT 0,
    monto_dolares numeric(14,2) DEFAULT 0,
    saldo numeric(14,4) DEFAULT 0
);

-- Withholdings: IVA received (11) and issued (22), ISR received (16), issued (17) and of
-- non-residents (20). The documents point at them (ventas/compras.retencion, retencion_isr).
CREATE TABLE retenciones (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer,
    serie varchar,
    numero varchar,
    contacto integer,
    nit varchar,
    nombre varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric(14,2) DEFAULT 0,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    empresa integer,
    rubro_proyecto integer,
    usuario varchar DEFAULT current_user
);
-- An ISR withholding's number once per kind (EditarRetencionIsr, received 16 and issued 17).
CREATE UNIQUE INDEX retenciones_tipo_documento_numero_key ON retenciones (tipo_documento, numero)
    WHERE tipo_documento IN (16, 17);

CREATE TABLE lineas_partidas_retenciones (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_retenciones (padre);

CREATE TABLE retenciones_proyectos (
    id serial PRIMARY KEY,
    retencion integer NOT NULL REFERENCES retenciones ON DELETE CASCADE,
    proyecto integer,
    monto numeric(14,2) DEFAULT 0
);

-- Import profiles (PerfilImportacion): how to read a file, where each destination column comes
-- from, and the SQL steps that take the rows loaded into importar_datos into the program's tables.
CREATE SCHEMA IF NOT EXISTS importar;

CREATE TABLE importar.destinos (
    id integer PRIMARY KEY,
    codigo varchar NOT NULL UNIQUE,
    descripcion varchar NOT NULL
);
INSERT INTO importar.destinos (id, codigo, descripcion) VALUES
    (1, 'TransaccionesBancarias', 'Transacciones bancarias'),
    (2, 'DocumentosSAT', 'Documentos SAT');

CREATE TABLE importar.destinos_columnas (
    id serial PRIMARY KEY,
    destino varchar NOT NULL REFERENCES importar.destinos (codigo) ON UPDATE CASCADE,
    columna varchar NOT NULL,
    descripcion varchar NOT NULL,
    orden integer NOT NULL,
    UNIQUE (destino, columna)
);
INSERT INTO importar.destinos_columnas (destino, columna, descripcion, orden) VALUES
    ('TransaccionesBancarias', 'fecha', 'Fecha', 1),
    ('TransaccionesBancarias', 'numero', 'Número de documento', 2),
    ('TransaccionesBancarias', 'descripcion', 'Descripción', 3),
    ('TransaccionesBancarias', 'debito', 'Débito', 4),
    ('TransaccionesBancarias', 'credito', 'Crédito', 5),
    ('DocumentosSAT', 'fecha_emision', 'Fecha de emisión', 1),
    ('DocumentosSAT', 'autorizacion', 'Número de autorización', 2),
    ('DocumentosSAT', 'tipo_dte', 'Tipo de DTE', 3),
    ('DocumentosSAT', 'serie', 'Serie', 4),
    ('DocumentosSAT', 'numero', 'Número del DTE', 5),
    ('DocumentosSAT', 'nit_emisor', 'NIT del emisor', 6),
    ('DocumentosSAT', 'nombre_emisor', 'Nombre del emisor', 7),
    ('DocumentosSAT', 'moneda', 'Moneda', 8),
    ('DocumentosSAT', 'monto', 'Gran total', 9),
    ('DocumentosSAT', 'iva', 'IVA', 10),
    ('DocumentosSAT', 'estado', 'Estado', 11);

CREATE TABLE importar.perfiles (
    id serial PRIMARY KEY,
    descripcion varchar,
    destino varchar REFERENCES importar.destinos (codigo) ON UPDATE CASCADE,
    tipo_archivo varchar NOT NULL DEFAULT 'csv',
    codificacion varchar DEFAULT 'utf8',
    delimitador varchar DEFAULT ',',
    delimitador_texto varchar,
    fila_encabezado integer DEFAULT 1,
    fila_inicio_datos integer DEFAULT 2,
    columnas_por_fila integer DEFAULT 1,
    numero_hoja integer DEFAULT 1
);

CREATE TABLE importar.perfiles_columnas (
    id serial PRIMARY KEY,
    perfil integer NOT NULL REFERENCES importar.perfiles ON DELETE CASCADE,
    columna_destino varchar NOT NULL,
    columna_destino_descripcion varchar,
    columna_origen varchar,
    indice_columna integer
);

CREATE TABLE importar.perfiles_acciones (
    id serial PRIMARY KEY,
    perfil integer NOT NULL REFERENCES importar.perfiles ON DELETE CASCADE,
    orden integer NOT NULL DEFAULT 1,
    descripcion varchar,
    comando text
);

-- The time records of the online work-sheet application, as it leaves them in this database for
-- ImportarHojas: one row per person, project and stretch of time of a company. importar_hojas
-- (86) turns them into work sheets and marks them with the sheet they became.
CREATE SCHEMA IF NOT EXISTS hojas;

CREATE TABLE hojas.empresas (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL UNIQUE
);

CREATE TABLE hojas.registros (
    id serial PRIMARY KEY,
    empresa integer NOT NULL REFERENCES hojas.empresas ON DELETE CASCADE,
    fecha date NOT NULL,
    hora_inicio time NOT NULL,
    hora_fin time NOT NULL,
    empleado varchar NOT NULL,
    proyecto varchar NOT NULL,
    descripcion text,
    hoja_trabajo integer
);
