-- Contacts, segments, salespeople and commission rules, card providers, supplier product codes,
-- vehicles and project contracts: tables, sequences and seed rows.
-- Columns come from the <Prop> attributes of the classes and from the SQL that reads them.
-- Foreign keys to other areas' tables, views and functions are in 82_contactos_funciones.sql.

-- Segments: the name is the key. '< no asignado >' (Segmento.NoAsignado) is what a new contact
-- gets; Segmento.lista leaves it out and listaSeleccion shows it.
CREATE TABLE contactos_segmentos (
    id varchar PRIMARY KEY
);
INSERT INTO contactos_segmentos (id) VALUES ('< no asignado >');

-- Salespeople. Id 1 (Vendedor.Ninguno) is "no salesperson": new contacts and projects get it.
CREATE TABLE vendedores (
    id serial PRIMARY KEY,
    nombres varchar NOT NULL,
    apellidos varchar,
    comision numeric(10,5) DEFAULT 0,
    comision_supervision numeric(10,5) DEFAULT 0,
    supervisor integer REFERENCES vendedores (id),
    desactivado boolean NOT NULL DEFAULT false
);
INSERT INTO vendedores (id, nombres, apellidos, supervisor) VALUES (1, 'NINGUNO', '', 1);
SELECT setval('vendedores_id_seq', 1);

-- The single row id 1 of the commission rules; ReglaComision inserts it when it is missing.
CREATE TABLE reglas_comisiones (
    id serial PRIMARY KEY,
    base_comision_emitida boolean NOT NULL DEFAULT false,
    descontar_iva boolean NOT NULL DEFAULT false,
    descontar_isr boolean NOT NULL DEFAULT false,
    descontar_tarjeta_credito boolean NOT NULL DEFAULT false
);

CREATE TABLE contactos (
    id serial PRIMARY KEY,
    apellidos varchar,
    banco integer,
    celular varchar,
    codigo varchar,
    codigo_igss varchar,
    codigo_ocupacion varchar,
    cuenta_bancaria varchar,
    cuenta_es_ahorro boolean NOT NULL DEFAULT false,
    direccion varchar,
    direccion2 varchar,
    direccion2_cobro varchar,
    direccion2_envio varchar,
    direccion_cobro varchar,
    direccion_envio varchar,
    direccion_factura varchar,
    dpi varchar,
    email varchar,
    email_alterno varchar,
    email_contacto_cobros text,
    empresa varchar,
    estado_civil varchar,
    fax varchar,
    idioma varchar,
    igss_apellido_casada text,
    igss_codigo_actividad text,
    igss_primer_apellido text,
    igss_primer_nombre text,
    igss_segundo_apellido text,
    igss_segundo_nombre text,
    igss_tiempo_contrato_parcial boolean NOT NULL DEFAULT false,
    igss_trabajador_temporal boolean NOT NULL DEFAULT false,
    lista_precios integer,
    municipio integer,
    municipio_cobro integer,
    municipio_dpi integer,
    municipio_envio integer,
    nacimiento date,
    nacionalidad varchar,
    nit varchar,
    nivel_academico varchar,
    nombre_contacto_cobros text,
    nombre_factura varchar,
    nombres varchar,
    notas text,
    observaciones_cobro text,
    observaciones_envios text,
    pueblo_pertenencia varchar,
    segmento varchar DEFAULT '< no asignado >' REFERENCES contactos_segmentos (id) ON UPDATE CASCADE,
    sexo bpchar(1),
    telefono varchar,
    telefono_contacto_cobros text,
    telefono_factura varchar,
    titulo varchar,
    titulo_obtenido varchar,
    ultima_actualizacion date,
    vendedor integer DEFAULT 1 REFERENCES vendedores (id),
    zona varchar,
    zona_cobro varchar,
    zona_envio varchar
);

-- Credit card providers: the name is the key, comision the percentage they charge.
CREATE TABLE proveedores_tarjeta (
    id varchar PRIMARY KEY,
    comision numeric(10,5) DEFAULT 0
);

-- A supplier's own code for a product; one supplier cannot use a code twice.
CREATE TABLE productos_codigos_proveedores (
    id serial PRIMARY KEY,
    codigo varchar,
    producto integer,
    proveedor integer REFERENCES contactos (id),
    UNIQUE (proveedor, codigo)
);

-- Vehicles (shown in projects when parametros.activar_vehiculos is on).
CREATE TABLE marcas_vehiculos (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL
);
CREATE TABLE lineas_vehiculos (
    id serial PRIMARY KEY,
    marca integer NOT NULL REFERENCES marcas_vehiculos (id),
    nombre varchar NOT NULL
);
CREATE TABLE tipos_vehiculos (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL
);
CREATE TABLE vehiculos (
    id serial PRIMARY KEY,
    placa varchar NOT NULL UNIQUE,
    linea integer REFERENCES lineas_vehiculos (id),
    tipo integer REFERENCES tipos_vehiculos (id),
    color varchar,
    puertas integer,
    modelo integer
);

-- Project contracts; contratos_detalle (in 30_bancos.sql) holds their sale lines and
-- contratos_impresion their printing lines.
CREATE TABLE contratos (
    id serial PRIMARY KEY,
    proyecto integer NOT NULL,
    numero varchar NOT NULL,
    fecha_emision date,
    descripcion varchar,
    iva numeric(8,4) DEFAULT 0,
    monto numeric(14,2) DEFAULT 0,
    monto_descontado numeric(14,2) DEFAULT 0,
    descuento_aplicado boolean NOT NULL DEFAULT false,
    venta integer,
    UNIQUE (proyecto, numero)
);
CREATE TABLE contratos_impresion (
    id serial PRIMARY KEY,
    contrato integer NOT NULL REFERENCES contratos (id) ON DELETE CASCADE,
    orden serial,
    cantidad numeric(14,4),
    codigo varchar,
    descripcion text,
    monto numeric(14,2),
    monto_descontado numeric(14,2)
);

-- Tables that only hold references to contacts, moved by Contacto.unificar.
CREATE TABLE mensajes_contactos (
    id serial PRIMARY KEY,
    id_asociado integer REFERENCES contactos (id)
);
CREATE TABLE oportunidades (
    id serial PRIMARY KEY,
    empresa integer REFERENCES contactos (id)
);
CREATE TABLE oportunidades_contactos (
    id serial PRIMARY KEY,
    contacto integer REFERENCES contactos (id)
);
CREATE TABLE cotizaciones_campos (
    id serial PRIMARY KEY,
    contacto_dirigida_a integer REFERENCES contactos (id)
);
CREATE TABLE asociaciones_empleados (
    id serial PRIMARY KEY,
    empleado integer REFERENCES contactos (id)
);

-- Display name of a contact, as Contacto.nombre_completo builds it: "nombres apellidos (empresa)",
-- or the company alone when there are no names; NULL when all three are empty.
CREATE FUNCTION nombre_cliente(nombres varchar, apellidos varchar, empresa varchar) RETURNS varchar
LANGUAGE sql IMMUTABLE AS $$
    SELECT CASE
        WHEN COALESCE(nombres, '') = '' THEN NULLIF(empresa, '')
        ELSE nombres || COALESCE(' ' || NULLIF(apellidos, ''), '')
             || COALESCE(' (' || NULLIF(empresa, '') || ')', '')
    END
$$;
