-- Sales and cash (caja): sales, cash receipts, cash entries and withdrawals, cash counts,
-- deliveries, collection requests, quotations, credit notes, consignment, series and terms.
-- Columns come from the <Prop> attributes of the classes and from the SQL that reads them.
-- Views, functions and foreign keys to other areas' tables are in 85_caja_funciones.sql.

CREATE SCHEMA IF NOT EXISTS logs;

-- Sales documents: the series of each kind (tipo 'Factura', 'Recibo', 'Nota de crédito', ...),
-- with the layouts they print with (formato, formato_detalle; the *_original ones as shipped).
CREATE TABLE series (
    id serial PRIMARY KEY,
    serie varchar NOT NULL,
    nombre text,
    tipo varchar,
    tipo_documento integer,
    bodega integer,
    establecimiento integer,
    direccion_fiscal text,
    lineas integer,
    es_electronica boolean DEFAULT false,
    cambiaria boolean DEFAULT false,
    donacion boolean DEFAULT false,
    frase_recibo text,
    imprimir_ticket boolean DEFAULT false,
    inactiva boolean DEFAULT false,
    formato text,
    formato_detalle text,
    formato_original text,
    formato_detalle_original text
);
-- A series name once per kind of document (SerieVenta looks a series up by serie and tipo).
CREATE UNIQUE INDEX series_tipo_serie_key ON series (tipo, serie);

CREATE TABLE origenes_ventas (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL
);
INSERT INTO origenes_ventas (id, nombre) VALUES (1, 'MOSTRADOR'), (2, 'TELÉFONO'), (3, 'INTERNET');
SELECT setval('origenes_ventas_id_seq', 3);

-- Payment terms: dias is the key.
CREATE TABLE vencimientos (
    dias integer PRIMARY KEY,
    nombre varchar NOT NULL
);
INSERT INTO vencimientos (dias, nombre) VALUES (0, 'CONTADO'), (30, '30 DÍAS');

-- Sales. Their id comes from documentos_id_seq (40_conta.sql), shared by every document that
-- carries a journal entry in "lineas".
CREATE TABLE ventas (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer,
    serie varchar,
    serie_id integer,
    numero varchar,
    cliente integer,
    nit varchar,
    nombre varchar,
    direccion varchar,
    direccion_fiscal text,
    telefono varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    cobro_estimado date,
    monto numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    tasa_dolares numeric DEFAULT 1,
    es_dolarizada boolean DEFAULT false,
    es_exportacion boolean DEFAULT false,
    iva numeric,
    descuento numeric DEFAULT 0,
    comision numeric DEFAULT 0,
    comision_tarjeta numeric DEFAULT 0,
    concepto varchar,
    pago_efectivo numeric DEFAULT 0,
    pago_tarjeta numeric DEFAULT 0,
    pago_cheque numeric DEFAULT 0,
    pago_dolares numeric DEFAULT 0,
    vuelto_efectivo numeric DEFAULT 0,
    vuelto_dolares numeric DEFAULT 0,
    detalle_cheque varchar,
    detalle_tarjeta varchar,
    proveedor_tarjeta varchar,
    retencion integer,
    retencion_isr integer,
    retenido numeric DEFAULT 0,
    vence integer,
    vendedor integer,
    solicitante integer,
    bodega integer,
    lista_precios integer,
    libro_iva integer,
    origen integer,
    empresa integer,
    establecimiento integer,
    escenario varchar,
    rubro_proyecto integer,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    impresa boolean DEFAULT false,
    entrega_inmediata boolean DEFAULT false,
    enviada_por_correo timestamp,
    enviada_por_correo_usuario text,
    fel_uuid text,
    fel_uuid_certificador text,
    fel_serie text,
    fel_numero text,
    fel_nit_certificador text,
    fel_nombre_certificador text,
    fel_timestamp_emision timestamp,
    fel_timestamp_certificador timestamp,
    fel_timestamp_anulacion timestamp,
    usuario varchar DEFAULT current_user
);
CREATE INDEX ON ventas (fecha_emision);
CREATE INDEX ON ventas (cliente);
-- A sale's number once in its series and document type, as Venta.siguiente numbers them.
CREATE UNIQUE INDEX ventas_tipo_documento_serie_numero_key ON ventas (tipo_documento, serie, numero);

-- Lines of a sale: monto is the unit price and descuento the line's discount, so the line is
-- worth round(cantidad * monto - descuento, 2).
CREATE TABLE lineas_ventas (
    id serial PRIMARY KEY,
    venta integer NOT NULL REFERENCES ventas ON DELETE CASCADE,
    producto integer,
    descripcion varchar,
    cantidad numeric DEFAULT 0,
    monto numeric DEFAULT 0,
    descuento numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    descuento_dolares numeric DEFAULT 0,
    hoja_trabajo integer,
    salida_bodega integer
);
CREATE INDEX ON lineas_ventas (venta);

CREATE TABLE insumos_lineas_ventas (
    id serial PRIMARY KEY,
    linea integer REFERENCES lineas_ventas ON DELETE CASCADE,
    insumo integer,
    cantidad numeric DEFAULT 0
);

-- The detail printed on the invoice, when it differs from the lines; orden sets the order.
CREATE TABLE lineas_ventas_impresion (
    id serial PRIMARY KEY,
    venta integer NOT NULL REFERENCES ventas ON DELETE CASCADE,
    orden integer,
    codigo text,
    descripcion text,
    cantidad numeric DEFAULT 0,
    monto numeric DEFAULT 0,
    descuento numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    descuento_dolares numeric DEFAULT 0,
    hoja_trabajo integer,
    linea_venta integer,
    linea_salida_bodega integer
);
CREATE INDEX ON lineas_ventas_impresion (venta);

CREATE TABLE lineas_ventas_proyectos (
    id serial PRIMARY KEY,
    venta integer NOT NULL REFERENCES ventas ON DELETE CASCADE,
    proyecto integer,
    monto numeric DEFAULT 0
);

-- A sale's journal entry.
CREATE TABLE lineas_partidas_ventas (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_ventas (padre);

-- Goods returned on a sale; monto is the unit price credited.
CREATE TABLE devoluciones_ventas (
    id serial PRIMARY KEY,
    venta integer NOT NULL REFERENCES ventas ON DELETE CASCADE,
    producto integer,
    cantidad numeric DEFAULT 0,
    monto numeric DEFAULT 0
);

CREATE TABLE ventas_exportaciones (
    id integer PRIMARY KEY REFERENCES ventas ON DELETE CASCADE,
    nombre_consignatario varchar,
    direccion_consignatario varchar,
    pais_consignatario varchar,
    lugar_expedicion varchar,
    incoterm varchar
);

-- Links between sales and bank transactions (AsociacionTransaccion).
CREATE TABLE transacciones_ventas (
    id serial PRIMARY KEY,
    venta integer NOT NULL REFERENCES ventas ON DELETE CASCADE,
    transaccion integer,
    monto numeric DEFAULT 0
);

CREATE TABLE logs.ventas (
    id serial PRIMARY KEY,
    ts timestamp DEFAULT now(),
    usuario text DEFAULT current_user,
    descripcion text,
    datos text,
    adicionales text
);

-- Cash receipts: paying sales (lineas_recibos_caja) or as an advance (es_anticipo, later tied to
-- a sale through venta).
CREATE TABLE recibos_caja (
    id serial PRIMARY KEY,
    numero varchar,
    emision date,
    fecha_operacion date DEFAULT current_date,
    cliente integer,
    proyecto integer,
    venta integer REFERENCES ventas ON DELETE SET NULL,
    es_anticipo boolean DEFAULT false,
    monto numeric DEFAULT 0,
    descuento numeric DEFAULT 0,
    pago_efectivo numeric DEFAULT 0,
    pago_tarjeta numeric DEFAULT 0,
    pago_cheque numeric DEFAULT 0,
    pago_dolares numeric DEFAULT 0,
    tasa_dolares numeric DEFAULT 1,
    comision_tarjeta numeric DEFAULT 0,
    proveedor_tarjeta varchar,
    detalle_tarjeta varchar,
    detalle_cheque varchar,
    observaciones varchar,
    impresa boolean DEFAULT false,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX recibos_caja_numero_key ON recibos_caja (numero);

CREATE TABLE lineas_recibos_caja (
    id serial PRIMARY KEY,
    recibo_caja integer NOT NULL REFERENCES recibos_caja ON DELETE CASCADE,
    venta integer NOT NULL REFERENCES ventas,
    monto numeric NOT NULL DEFAULT 0
);

CREATE TABLE transacciones_recibos (
    id serial PRIMARY KEY,
    recibo integer NOT NULL REFERENCES recibos_caja ON DELETE CASCADE,
    transaccion integer,
    monto numeric DEFAULT 0
);

CREATE TABLE tipos_anticipos_recibos (
    id integer PRIMARY KEY,
    nombre varchar
);

-- Cash put into and taken out of the cash desk.
CREATE TABLE ingresos_caja (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    fecha date NOT NULL,
    monto numeric NOT NULL,
    descripcion varchar NOT NULL,
    usuario varchar DEFAULT current_user
);
CREATE TABLE salidas_caja (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    fecha date NOT NULL,
    monto numeric NOT NULL,
    descripcion varchar NOT NULL,
    usuario varchar DEFAULT current_user
);

-- The counted money of a cashier's day, one row per fecha and usuario.
CREATE TABLE cortes_caja (
    id serial PRIMARY KEY,
    fecha date NOT NULL,
    usuario varchar NOT NULL,
    efectivo numeric DEFAULT 0,
    tarjeta numeric DEFAULT 0,
    cheque numeric DEFAULT 0,
    dolares numeric DEFAULT 0,
    notas text,
    UNIQUE (fecha, usuario)
);

-- Deliveries of sales.
CREATE TABLE tipos_entregas (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    domicilio boolean DEFAULT false,
    inmediata boolean DEFAULT false
);
INSERT INTO tipos_entregas (id, nombre, domicilio, inmediata) VALUES
    (1, 'INMEDIATA', false, true),
    (2, 'RECOGER', false, false),
    (3, 'DOMICILIO', true, false);
SELECT setval('tipos_entregas_id_seq', 3);

-- clase is the kind of delivery person (e.g. 'interno', 'externo').
CREATE TABLE repartidores (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    clase varchar NOT NULL DEFAULT 'interno'
);

CREATE TABLE entregas_ventas (
    id serial PRIMARY KEY,
    numero varchar,
    venta integer REFERENCES ventas ON DELETE CASCADE,
    contacto integer,
    tipo integer,
    orden integer,
    para varchar,
    saludo text,
    firma varchar,
    direccion varchar,
    municipio integer,
    telefono varchar,
    ubicacion varchar,
    observaciones varchar,
    guia varchar,
    fecha_entrega date,
    hora_entrega time,
    repartidor integer,
    tipo_repartidor text,
    empacada date,
    empacada_por varchar,
    entregado boolean DEFAULT false,
    fallida boolean DEFAULT false,
    fecha_operacion date DEFAULT current_date,
    usuario varchar DEFAULT current_user
);
-- EditarEntrega tells a repeated guide (constraint u_guia) from a repeated number.
CREATE UNIQUE INDEX entregas_ventas_numero_key ON entregas_ventas (numero);
CREATE UNIQUE INDEX u_guia ON entregas_ventas (guia);

CREATE TABLE lineas_entregas_ventas (
    id serial PRIMARY KEY,
    entrega integer NOT NULL REFERENCES entregas_ventas ON DELETE CASCADE,
    producto integer,
    cantidad numeric DEFAULT 0
);

CREATE TABLE insumos_lineas_entregas_ventas (
    id serial PRIMARY KEY,
    linea integer REFERENCES lineas_entregas_ventas ON DELETE CASCADE,
    insumo integer,
    cantidad numeric DEFAULT 0
);

-- Requests to collect a sale's payment.
CREATE TABLE solicitudes_cobros (
    id serial PRIMARY KEY,
    venta integer REFERENCES ventas ON DELETE CASCADE,
    numero varchar,
    direccion varchar,
    monto numeric DEFAULT 0,
    fecha_cobro date,
    hora_cobro time,
    observaciones varchar,
    fecha_operacion date DEFAULT current_date,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX solicitudes_cobros_numero_key ON solicitudes_cobros (numero);

-- Quotations.
CREATE TABLE cotizaciones (
    id serial PRIMARY KEY,
    tipo_documento integer,
    serie varchar,
    serie_id integer,
    numero varchar,
    cliente integer,
    nombre varchar,
    dirigida_a varchar,
    concepto text,
    notas text,
    referencia text,
    entrega varchar,
    forma_pago text,
    plazo_entrega text,
    validez text,
    observaciones_entrega text,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    fecha_entrega date,
    fecha_enviada date,
    fecha_aprobada date,
    fecha_rechazada date,
    fecha_anulada date,
    fecha_costeada date,
    monto numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    tasa numeric DEFAULT 1,
    es_dolarizada boolean DEFAULT false,
    imprimir_tasa boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    presupuesto_aduanales numeric,
    presupuesto_arancel numeric,
    presupuesto_cop numeric,
    presupuesto_descuento numeric,
    presupuesto_envio numeric,
    presupuesto_iva numeric,
    presupuesto_margen numeric,
    proyecto integer,
    vendedor integer,
    venta integer REFERENCES ventas ON DELETE SET NULL,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX cotizaciones_serie_numero_key ON cotizaciones (serie, numero);

CREATE TABLE lineas_cotizaciones (
    id serial PRIMARY KEY,
    cotizacion integer NOT NULL REFERENCES cotizaciones ON DELETE CASCADE,
    orden integer,
    grupo varchar,
    producto integer,
    descripcion varchar,
    observaciones varchar,
    cantidad numeric DEFAULT 0,
    monto numeric DEFAULT 0,
    descuento numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    descuento_dolares numeric DEFAULT 0,
    presupuesto_fob numeric,
    presupuesto_fob_dolares numeric
);

CREATE TABLE lineas_cotizaciones_presupuesto (
    id serial PRIMARY KEY,
    cotizacion integer NOT NULL REFERENCES cotizaciones ON DELETE CASCADE,
    rubro integer,
    categoria_gastos integer,
    categoria_servicios integer,
    producto_materiales integer,
    descripcion text,
    cantidad numeric DEFAULT 0,
    costo numeric DEFAULT 0,
    fecha date
);

-- Units that quotations count goods in (UnidadesCotizaciones); a unit is known by its name.
CREATE TABLE unidades_cotizaciones (
    nombre varchar PRIMARY KEY
);

-- Sales credit notes (pre-printed and electronic): lines credit amounts of sales.
CREATE TABLE notas_ventas (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer,
    serie varchar,
    numero varchar,
    cliente integer,
    nit varchar,
    nombre varchar,
    direccion varchar,
    concepto varchar,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric DEFAULT 0,
    iva numeric,
    libro_iva integer,
    empresa integer,
    rubro_proyecto integer,
    anulado boolean DEFAULT false,
    apertura boolean DEFAULT false,
    fiscal boolean DEFAULT true,
    fel_uuid text,
    fel_serie text,
    fel_numero text,
    fel_nit_certificador text,
    fel_nombre_certificador text,
    fel_timestamp_emision timestamp,
    fel_timestamp_certificador timestamp,
    usuario varchar DEFAULT current_user
);
-- Numbered per series (NotaVenta.siguiente).
CREATE UNIQUE INDEX notas_ventas_serie_numero_key ON notas_ventas (serie, numero);

CREATE TABLE lineas_notas_ventas (
    id serial PRIMARY KEY,
    nota_venta integer NOT NULL REFERENCES notas_ventas ON DELETE CASCADE,
    venta integer REFERENCES ventas,
    monto numeric DEFAULT 0
);

CREATE TABLE lineas_partidas_notas_ventas (
    PRIMARY KEY (id)
) INHERITS (lineas);
CREATE INDEX ON lineas_partidas_notas_ventas (padre);

CREATE TABLE notas_ventas_proyectos (
    id serial PRIMARY KEY,
    nota_venta integer NOT NULL REFERENCES notas_ventas ON DELETE CASCADE,
    proyecto integer,
    monto numeric DEFAULT 0
);

-- Goods given and returned on consignment.
CREATE TABLE consignacion_recibos (
    id serial PRIMARY KEY,
    serie varchar,
    numero varchar,
    contacto integer,
    bodega integer,
    descripcion text,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    monto numeric DEFAULT 0,
    iva numeric,
    impreso boolean DEFAULT false,
    usuario varchar DEFAULT current_user
);
-- Series and number; documents without a series are numbered among themselves.
CREATE UNIQUE INDEX consignacion_recibos_serie_numero_key ON consignacion_recibos (COALESCE(serie, ''), numero);
CREATE TABLE consignacion_lineas_recibos (
    id serial PRIMARY KEY,
    recibo integer NOT NULL REFERENCES consignacion_recibos ON DELETE CASCADE,
    producto integer,
    cantidad numeric DEFAULT 0,
    monto numeric DEFAULT 0
);
CREATE TABLE consignacion_devoluciones (
    id serial PRIMARY KEY,
    serie varchar,
    numero varchar,
    contacto integer,
    bodega integer,
    descripcion text,
    fecha_emision date,
    fecha_operacion date DEFAULT current_date,
    impreso boolean DEFAULT false,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX consignacion_devoluciones_serie_numero_key ON consignacion_devoluciones (COALESCE(serie, ''), numero);
CREATE TABLE consignacion_lineas_devoluciones (
    id serial PRIMARY KEY,
    devolucion integer NOT NULL REFERENCES consignacion_devoluciones ON DELETE CASCADE,
    producto integer,
    cantidad numeric DEFAULT 0
);

-- Receipts for third-party accounts (Recibo) and their split across projects.
CREATE TABLE recibos (
    id integer PRIMARY KEY DEFAULT nextval('documentos_id_seq'),
    tipo_documento integer DEFAULT 33,
    serie varchar,
    serie_id integer,
    numero varchar,
    cliente integer,
    nit text,
    nombre varchar,
    concepto text,
    fecha_emision date,
    fecha_contable date,
    fecha_operacion date DEFAULT current_date,
    monto numeric DEFAULT 0,
    monto_dolares numeric DEFAULT 0,
    tasa_dolares numeric DEFAULT 1,
    es_dolarizado boolean DEFAULT false,
    anulado boolean DEFAULT false,
    impreso boolean DEFAULT false,
    lote_operacion text,
    rubro_proyecto integer,
    usuario varchar DEFAULT current_user
);
-- A receipt's series and number once per issuer's NIT (EditarReciboCuentaAjena).
CREATE UNIQUE INDEX recibos_nit_serie_numero_key ON recibos (nit, COALESCE(serie, ''), numero);
CREATE TABLE recibos_proyectos (
    id serial PRIMARY KEY,
    recibo integer NOT NULL REFERENCES recibos ON DELETE CASCADE,
    proyecto integer,
    monto numeric DEFAULT 0
);

-- Code lists (SAT phrase scenarios, incoterms, ...): clase groups the codes.
CREATE TABLE IF NOT EXISTS clases (
    clase varchar NOT NULL,
    codigo varchar NOT NULL,
    descripcion varchar,
    PRIMARY KEY (clase, codigo)
);
INSERT INTO clases (clase, codigo, descripcion) VALUES
    ('sat.frases.tipo4', '1', 'Exenta del IVA (art. 7 num. 2 Ley del IVA)'),
    ('sat.frases.tipo4', '6', 'Exenta del IVA (art. 7 num. 13 Ley del IVA), donaciones'),
    ('incoterms', 'FOB', 'Libre a bordo'),
    ('incoterms', 'CIF', 'Costo, seguro y flete'),
    ('incoterms', 'EXW', 'En fábrica')
ON CONFLICT DO NOTHING;
