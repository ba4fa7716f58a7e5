-- Core (start and administration): users and their tasks, the accounting reports that share the
-- task ids, the single parameters row, the companies and the municipalities, with the seed rows
-- the program cannot start without.

CREATE SCHEMA IF NOT EXISTS conta;

-- The program's users are PostgreSQL roles; every table, sequence and schema of this database is
-- open to all of them (what each may do is the permisos rows, checked by the program).
ALTER DEFAULT PRIVILEGES GRANT ALL ON TABLES TO PUBLIC;
ALTER DEFAULT PRIVILEGES GRANT ALL ON SEQUENCES TO PUBLIC;
ALTER DEFAULT PRIVILEGES GRANT USAGE ON SCHEMAS TO PUBLIC;
GRANT USAGE ON SCHEMA conta TO PUBLIC;

-- usuarios.usuario is the role name.
CREATE TABLE usuarios (
    id serial PRIMARY KEY,
    usuario varchar NOT NULL UNIQUE,
    nombre varchar,
    desactivado boolean NOT NULL DEFAULT false,
    rol varchar
);

-- The tasks a user may do; ids are those of Tarea.Tareas.
CREATE TABLE tareas (
    id integer PRIMARY KEY,
    tipo varchar NOT NULL,
    nombre varchar NOT NULL,
    descripcion text
);

CREATE TABLE permisos (
    id serial PRIMARY KEY,
    usuario integer NOT NULL REFERENCES usuarios ON DELETE CASCADE,
    tarea integer NOT NULL,
    UNIQUE (usuario, tarea)
);

-- Custom accounting reports (ReporteContable). Those with an id above 0 are granted like tasks,
-- in the same id space, so their ids start above the task ids.
CREATE SEQUENCE conta.reportes_id_seq START 1001;
CREATE TABLE conta.reportes (
    id integer PRIMARY KEY DEFAULT nextval('conta.reportes_id_seq'),
    nombre text,
    descripcion text,
    cantidad_columnas integer DEFAULT 1,
    fiscal boolean DEFAULT false,
    formato text,
    formato_original text,
    mostrar_firma_contador boolean DEFAULT false,
    totales_al_inicio boolean DEFAULT false
);
ALTER SEQUENCE conta.reportes_id_seq OWNED BY conta.reportes.id;

CREATE TABLE municipios (
    id serial PRIMARY KEY,
    municipio varchar NOT NULL,
    departamento varchar NOT NULL
);

CREATE TABLE empresas (
    id serial PRIMARY KEY,
    orden integer DEFAULT 1,
    nombre character varying,
    razon character varying,
    nit character varying,
    direccion_fiscal text,
    ubicacion character varying,
    establecimiento integer DEFAULT 1,
    personeria_rdon text,
    contador_nit text,
    contador_nombre text,
    representante character varying,
    dpi_representante character varying,
    municipo_dpi_representante integer REFERENCES municipios,
    estado_representante character varying,
    sexo_representante character varying,
    nacimiento_representante date,
    nacionalidad_representante character varying,
    numero_nombramiento text,
    folio_nombramiento text,
    libro_nombramiento text,
    patronal character varying,
    igss_actividad_economica text,
    igss_afiliados_con_ivs boolean DEFAULT false,
    igss_departamento integer DEFAULT 1,
    igss_direccion_centro text,
    igss_email_contacto text,
    igss_email_patrono text,
    igss_fax_contacto text,
    igss_municipio integer DEFAULT 1,
    igss_nombre_centro text,
    igss_nombre_contacto text,
    igss_periodo_planilla text,
    igss_planilla_sin_movimiento boolean DEFAULT false,
    igss_telefono_contacto text,
    igss_version text
);

-- The single parameters row (ParametroGeneral). version is the program's Major.Minor: the main
-- menu closes when they differ.
CREATE TABLE parametros (
    id serial PRIMARY KEY,
    version text NOT NULL DEFAULT '1.0',
    activar_libros boolean DEFAULT false,
    activar_vehiculos boolean DEFAULT false,
    afiliacion_iva text DEFAULT 'GEN',
    agente_retenedor_iva boolean DEFAULT false,
    campo_estandar_agregar_productos varchar,
    carpeta_imagenes_documentos varchar,
    certificador text DEFAULT 'Digifact',
    costeo_ultima_compra boolean DEFAULT false,
    decimales_precio_unitario_ventas integer DEFAULT 2,
    default_abierto boolean DEFAULT false,
    dia_limite_descuentos_proyectos integer DEFAULT 0,
    es_sucursal boolean DEFAULT false,
    fel_app_token text,
    fel_clave text,
    fel_cliente text,
    fel_url text,
    fel_usuario text,
    imprimir_partidas_asociados_transaccion boolean DEFAULT false,
    libro_default_en_compras boolean DEFAULT false,
    libro_iva_ventas integer,
    limite_descuento_porcentaje_catalogo numeric DEFAULT -1,
    lista_precios_general integer DEFAULT 0,
    mostrar_administrativo_estados_financieros boolean DEFAULT true,
    mostrar_observaciones_en_lugar_de_detalles_en_ventas boolean DEFAULT false,
    no_facturar_cobro_parcial_proyectos boolean DEFAULT false,
    origen_venta integer DEFAULT 1,
    pdf_fel_agrupar text,
    pdf_fel_carpeta text,
    precios_en_dolares boolean DEFAULT false,
    preferir_nombre_factura boolean DEFAULT false,
    presupuesto_cotizacion_aduanales numeric DEFAULT 0,
    presupuesto_cotizacion_arancel numeric DEFAULT 0,
    presupuesto_cotizacion_cop numeric DEFAULT 0,
    presupuesto_cotizacion_descuento numeric DEFAULT 0,
    presupuesto_cotizacion_envio numeric DEFAULT 0,
    presupuesto_cotizacion_iva numeric DEFAULT 0,
    presupuesto_cotizacion_margen numeric DEFAULT 0,
    regimen_isr integer DEFAULT 2,
    requerir_cliente_en_ventas boolean DEFAULT false,
    requerir_detalle_en_contratos_proyectos boolean DEFAULT false,
    requerir_existencias_al_vender boolean DEFAULT false,
    requerir_proveedor_en_compras_credito boolean DEFAULT false,
    requerir_proyecto_en_ventas boolean DEFAULT false,
    rubro_boletas_sueldos integer DEFAULT 0,
    rubro_facturas_especiales integer DEFAULT 0,
    rubro_gastos integer DEFAULT 0,
    rubro_hojas integer DEFAULT 0,
    rubro_retenciones integer DEFAULT 0,
    rubro_salidas integer DEFAULT 0,
    serie_proyectos integer DEFAULT 0,
    smtp_asunto text,
    smtp_cc text,
    smtp_mensaje text,
    smtp_password text,
    smtp_puerto integer DEFAULT 25,
    smtp_servidor text,
    smtp_usuario text,
    surtir_bodegas_en_detalle_compras boolean DEFAULT false,
    tarjeta_regalo boolean DEFAULT false,
    tasa_dolares numeric DEFAULT 8,
    tasa_iva numeric DEFAULT 0.12,
    texto_nic text,
    texto_niif text,
    tipo_entrega integer DEFAULT 1,
    tipodoc_ventas integer DEFAULT 1,
    usar_grupos_categorias boolean DEFAULT false,
    usar_lector boolean DEFAULT false,
    vencimiento integer DEFAULT 0
);

-- Seed rows -------------------------------------------------------------------------------------

INSERT INTO tareas (id, tipo, nombre, descripcion) VALUES
(1, 'Caja', 'Proveedores de tarjeta', 'Administrar los proveedores de tarjetas de crédito.'),
(2, 'Catálogo', 'Catálogo de productos', 'Abrir el catálogo y editar los productos.'),
(3, 'Contactos', 'Contactos', 'Abrir y editar clientes, proveedores y empleados.'),
(4, 'Inventario', 'Ajustes', 'Registrar ajustes de inventario.'),
(5, 'Caja', 'Caja', 'Abrir la caja del usuario y registrar ventas y recibos.'),
(6, 'Compras', 'Compras', 'Registrar compras.'),
(7, 'Compras', 'Gastos', 'Registrar gastos.'),
(8, 'Caja', 'Caja general', 'Ver las cajas de todos los usuarios.'),
(9, 'Catálogo', 'Modificar precios', 'Cambiar los precios de los productos.'),
(10, 'Contabilidad', 'Nomenclatura', 'Editar la nomenclatura contable.'),
(11, 'Administración', 'Parámetros generales', 'Editar los parámetros generales y los datos de la empresa.'),
(12, 'Proyectos', 'Hojas de trabajo', 'Registrar hojas de trabajo.'),
(13, 'Ventas', 'Ventas con código abierto', 'Vender productos de código abierto.'),
(14, 'Ventas', 'Comisiones', 'Abrir el módulo de comisiones y vendedores.'),
(15, 'Ventas', 'Notas de crédito de ventas', 'Registrar notas de crédito a clientes.'),
(16, 'Bancos', 'Cuentas de bancos', 'Abrir el módulo de bancos y sus cuentas.'),
(17, 'Bancos', 'Transacciones de bancos', 'Registrar cheques, depósitos, débitos y créditos.'),
(18, 'Compras', 'Categorías de gastos', 'Editar las categorías de gastos.'),
(19, 'Ventas', 'Marcar ventas impresas', 'Marcar o desmarcar ventas como impresas.'),
(20, 'Caja', 'Marcar recibos impresos', 'Marcar o desmarcar recibos como impresos.'),
(21, 'Inventario', 'Motivos de ajustes', 'Editar los motivos de los ajustes.'),
(22, 'Proyectos', 'Encargados de servicios', 'Editar los encargados de servicios.'),
(23, 'Proyectos', 'Proyectos', 'Abrir el módulo de proyectos.'),
(24, 'Inventario', 'Salidas de bodega', 'Registrar salidas de bodega.'),
(25, 'Proyectos', 'Categorías de servicios', 'Editar las categorías de servicios.'),
(26, 'Contabilidad', 'Pólizas contables', 'Registrar pólizas contables.'),
(27, 'Contabilidad', 'Contabilidad', 'Abrir el módulo de contabilidad.'),
(28, 'Inventario', 'Bodegas', 'Editar las bodegas.'),
(29, 'Inventario', 'Movimientos de bodega', 'Registrar movimientos entre bodegas.'),
(30, 'Contabilidad', 'Partidas contables', 'Ver y editar las partidas de los documentos.'),
(31, 'Catálogo', 'Listas de precios', 'Administrar las listas de precios.'),
(32, 'Ventas', 'Descuentos en ventas', 'Dar descuentos en las ventas.'),
(33, 'Ventas', 'Modificar subtotal', 'Cambiar el subtotal de una línea de venta.'),
(34, 'Impuestos', 'Retenciones recibidas', 'Registrar las retenciones recibidas de clientes.'),
(35, 'Compras', 'Notas de proveedores', 'Registrar notas de crédito y débito de proveedores.'),
(36, 'Contabilidad', 'Meses abiertos', 'Abrir y cerrar los meses contables.'),
(37, 'Contabilidad', 'Estructura del estado de resultados', 'Editar la estructura del estado de resultados.'),
(38, 'Administración', 'Importar documentos', 'Importar documentos desde archivos.'),
(39, 'Ventas', 'Lista de precios en ventas', 'Elegir la lista de precios al vender.'),
(40, 'Ventas', 'Cotizaciones', 'Registrar cotizaciones.'),
(41, 'Proyectos', 'Abrir proyectos', 'Volver a abrir proyectos cerrados.'),
(42, 'Ventas', 'Series de ventas', 'Editar las series de los documentos de venta.'),
(43, 'Ventas', 'Ventas en dólares', 'Registrar ventas de dólares.'),
(44, 'Compras', 'Compras en dólares', 'Registrar compras de dólares.'),
(45, 'Ventas', 'Elegir bodega en ventas', 'Elegir la bodega al vender.'),
(46, 'Consignación', 'Recibos de consignación', 'Registrar recibos de consignación.'),
(47, 'Consignación', 'Devoluciones de consignación', 'Registrar devoluciones de consignación.'),
(48, 'Ventas', 'Anular ventas', 'Anular ventas.'),
(49, 'Inventario', 'Marcar movimientos impresos', 'Marcar movimientos de bodega como impresos.'),
(50, 'Inventario', 'Conteos', 'Registrar conteos de existencias.'),
(51, 'Ventas', 'Plazo de ventas', 'Cambiar el plazo de crédito de una venta.'),
(52, 'Ventas', 'Fecha de ventas', 'Cambiar la fecha de una venta.'),
(53, 'Ventas', 'Número de ventas', 'Cambiar el número de una venta.'),
(54, 'Ventas', 'Duplicar ventas', 'Duplicar ventas.'),
(55, 'Ventas', 'Eliminar ventas', 'Eliminar ventas.'),
(56, 'Impuestos', 'Retenciones emitidas', 'Registrar las retenciones emitidas a proveedores.'),
(57, 'Contabilidad', 'Escenarios de contabilidad', 'Editar los escenarios contables.'),
(58, 'Ventas', 'Vencimientos', 'Editar los plazos de vencimiento.'),
(59, 'Compras', 'Facturas especiales', 'Registrar facturas especiales.'),
(60, 'Compras', 'Órdenes de compra', 'Registrar órdenes de compra.'),
(61, 'Catálogo', 'Editar ficha de producto', 'Editar la ficha de los productos.'),
(62, 'Contactos', 'Vehículos', 'Registrar vehículos.'),
(63, 'Contactos', 'Mantenimiento de vehículos', 'Editar marcas, líneas y tipos de vehículos.'),
(64, 'Proyectos', 'Rubros de proyectos', 'Editar los rubros de los proyectos.'),
(65, 'Nómina', 'Empleados', 'Editar los datos laborales de los empleados.'),
(66, 'Nómina', 'Boletas de sueldos', 'Registrar boletas de sueldos.'),
(67, 'Proyectos', 'Importar hojas', 'Importar hojas de trabajo.'),
(68, 'Bancos', 'Préstamos a terceros', 'Registrar préstamos a terceros.'),
(69, 'Nómina', 'Boletas de vacaciones', 'Registrar boletas de vacaciones.'),
(70, 'Nómina', 'Boletas del IGSS', 'Registrar suspensiones del IGSS.'),
(71, 'Bancos', 'Recibos de préstamos a terceros', 'Registrar recibos de préstamos a terceros.'),
(72, 'Ventas', 'Editar presupuesto de cotizaciones', 'Modificar el presupuesto de las cotizaciones.'),
(73, 'Caja', 'Recibos por cuenta ajena', 'Registrar recibos por cuenta ajena.'),
(76, 'Ventas', 'Modificar pago de venta impresa', 'Cambiar la forma de pago de una venta impresa.'),
(77, 'Catálogo', 'Límites de descuento', 'Editar los límites de descuento de los productos.'),
(78, 'Ventas', 'Ignorar límites de descuento', 'Vender con descuentos sobre el límite.'),
(79, 'Ventas', 'Detalle de impresión de ventas', 'Editar el detalle impreso de las ventas.'),
(80, 'Proyectos', 'Pólizas de presupuesto', 'Registrar pólizas de presupuesto de proyectos.'),
(81, 'Administración', 'Sellos', 'Editar los sellos.'),
(82, 'Administración', 'Sellar documentos', 'Poner y quitar sellos a los documentos.'),
(83, 'Proyectos', 'Abrir hojas de trabajo', 'Volver a abrir hojas de trabajo cerradas.'),
(84, 'Catálogo', 'Códigos de proveedores', 'Editar los códigos de los productos de cada proveedor.'),
(85, 'Catálogo', 'Ventas en F3', 'Ver las ventas en la búsqueda de productos.'),
(86, 'Catálogo', 'Descuentos por cantidad', 'Editar los descuentos por cantidad.'),
(87, 'Contabilidad', 'Reportes contables personalizados', 'Editar los reportes contables personalizados.'),
(88, 'Bancos', 'Editar categorías de transacciones', 'Editar las categorías de las transacciones.'),
(89, 'Bancos', 'Categorizar transacciones', 'Asignar categorías a las transacciones.');

INSERT INTO municipios (municipio, departamento) VALUES
('Guatemala', 'Guatemala'), ('Santa Catarina Pinula', 'Guatemala'), ('San José Pinula', 'Guatemala'),
('San José del Golfo', 'Guatemala'), ('Palencia', 'Guatemala'), ('Chinautla', 'Guatemala'),
('San Pedro Ayampuc', 'Guatemala'), ('Mixco', 'Guatemala'), ('San Pedro Sacatepéquez', 'Guatemala'),
('San Juan Sacatepéquez', 'Guatemala'), ('San Raymundo', 'Guatemala'), ('Chuarrancho', 'Guatemala'),
('Fraijanes', 'Guatemala'), ('Amatitlán', 'Guatemala'), ('Villa Nueva', 'Guatemala'),
('Villa Canales', 'Guatemala'), ('San Miguel Petapa', 'Guatemala'),
('Antigua Guatemala', 'Sacatepéquez'), ('Chimaltenango', 'Chimaltenango'), ('Escuintla', 'Escuintla'),
('Cuilapa', 'Santa Rosa'), ('Sololá', 'Sololá'), ('Totonicapán', 'Totonicapán'),
('Quetzaltenango', 'Quetzaltenango'), ('Mazatenango', 'Suchitepéquez'), ('Retalhuleu', 'Retalhuleu'),
('San Marcos', 'San Marcos'), ('Huehuetenango', 'Huehuetenango'), ('Santa Cruz del Quiché', 'Quiché'),
('Salamá', 'Baja Verapaz'), ('Cobán', 'Alta Verapaz'), ('Flores', 'Petén'), ('Puerto Barrios', 'Izabal'),
('Zacapa', 'Zacapa'), ('Chiquimula', 'Chiquimula'), ('Jalapa', 'Jalapa'), ('Jutiapa', 'Jutiapa'),
('El Progreso', 'El Progreso');

INSERT INTO empresas (orden, nombre, razon, nit, direccion_fiscal, establecimiento)
VALUES (1, 'Empresa', 'Empresa, S.A.', 'CF', 'Ciudad', 1);

INSERT INTO parametros (version) VALUES ('1.0');

-- admin (user administration) and operador (an ordinary user with every task). Roles belong to
-- the whole server, so an existing one only gets its seed password and rights back.
DO $$
BEGIN
    CREATE ROLE admin LOGIN CREATEROLE PASSWORD 'admin';
EXCEPTION WHEN duplicate_object THEN
    ALTER ROLE admin LOGIN CREATEROLE PASSWORD 'admin';
END $$;
DO $$
BEGIN
    CREATE ROLE operador LOGIN PASSWORD 'operador';
EXCEPTION WHEN duplicate_object THEN
    ALTER ROLE operador LOGIN PASSWORD 'operador';
END $$;

INSERT INTO usuarios (usuario, nombre) VALUES ('admin', 'Administrador'), ('operador', 'Operador');
INSERT INTO permisos (usuario, tarea)
SELECT usuarios.id, tareas.id FROM usuarios, tareas WHERE usuarios.usuario = 'operador';
