-- Catalog and inventory: warehouses, categories, products, price lists, quantity discounts and
-- the inventory documents (counts, adjustments, transfers, exits). Stock and average cost are
-- derived in views (81_catalogo_funciones.sql) from the document lines.

-- Warehouses (Bodega).
CREATE TABLE bodegas (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL
);
-- The documents' default warehouse is 0 (EditarAjuste, EditarConteo, EditarSalidaBodega).
INSERT INTO bodegas (id, nombre) VALUES (0, 'BODEGA PRINCIPAL');

-- Category groups (CategoriaGrupo): the key is the name.
CREATE TABLE categorias_grupos (
    id varchar PRIMARY KEY
);
INSERT INTO categorias_grupos (id) VALUES ('< general >');

-- Product categories (Categoria): the key is the name; products follow a renamed category.
-- A discount limit of -1 means no limit.
CREATE TABLE categorias (
    id varchar PRIMARY KEY,
    grupo varchar NOT NULL DEFAULT '< general >' REFERENCES categorias_grupos (id) ON UPDATE CASCADE,
    limite_descuento numeric NOT NULL DEFAULT -1,
    limite_descuento_tipo text NOT NULL DEFAULT 'porcentaje' CHECK (limite_descuento_tipo IN ('porcentaje', 'monto'))
);
INSERT INTO categorias (id) VALUES ('< no asignada >');

-- Extra fields defined per category (CampoAdicionalCategoria), shown in this order.
CREATE TABLE categorias_campos_adicionales (
    id serial PRIMARY KEY,
    categoria varchar NOT NULL REFERENCES categorias (id) ON UPDATE CASCADE ON DELETE CASCADE,
    nombre text NOT NULL,
    orden integer
);

-- Products (Producto). codigo is unique: imports insert ... ON CONFLICT DO NOTHING.
CREATE TABLE productos (
    id serial PRIMARY KEY,
    codigo varchar NOT NULL UNIQUE,
    nombre varchar NOT NULL DEFAULT '',
    categoria varchar NOT NULL DEFAULT '< no asignada >' REFERENCES categorias (id) ON UPDATE CASCADE,
    precio numeric DEFAULT 0,
    precio_dolares numeric DEFAULT 0,
    costo_servicio numeric DEFAULT 0,
    fob_dolares numeric DEFAULT 0,
    fob_quetzales numeric DEFAULT 0,
    minimo numeric DEFAULT 0,
    maximo numeric DEFAULT 0,
    limite_descuento numeric DEFAULT -1,
    limite_descuento_tipo text DEFAULT 'porcentaje',
    mensaje text,
    observaciones_cotizacion text,
    lleva_inventario boolean NOT NULL DEFAULT true,
    es_compuesto boolean NOT NULL DEFAULT false,
    es_insumo boolean NOT NULL DEFAULT false,
    es_consignacion boolean NOT NULL DEFAULT false,
    desactivado boolean NOT NULL DEFAULT false,
    base_variacion integer,
    tipo integer
);
CREATE INDEX ON productos (categoria);

-- Book data of a product (ProductoLibro).
CREATE TABLE productos_libros (
    id serial PRIMARY KEY,
    producto integer NOT NULL UNIQUE REFERENCES productos (id) ON DELETE CASCADE,
    autor varchar,
    area_tematica varchar,
    resena varchar,
    coleccion varchar,
    presentacion varchar
);

-- Values of the extra fields of a product (CampoAdicionalProducto); opcion is a picked option
-- of a product type list (variations).
CREATE TABLE productos_campos_adicionales (
    id serial PRIMARY KEY,
    producto integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    campo integer NOT NULL,
    valor text,
    opcion integer
);

-- Units a product is bought and sold in (ConversionProducto); every product has UNIDADES = 1.
CREATE TABLE conversiones_producto (
    id serial PRIMARY KEY,
    producto integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    nombre varchar NOT NULL,
    cantidad numeric NOT NULL DEFAULT 1
);
-- A product has each unit name once (EditarConversionesProducto).
CREATE UNIQUE INDEX conversiones_producto_producto_nombre_key ON conversiones_producto (producto, nombre);

-- Bill of materials of a composite product (InsumoProducto): cantidad of insumo per unit.
CREATE TABLE insumos_producto (
    id serial PRIMARY KEY,
    producto integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    insumo integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 1
);

-- Closure of the bill of materials (RelacionInsumo): every product is its own level-0 relation.
CREATE TABLE relaciones_insumos (
    id serial PRIMARY KEY,
    padre integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    hijo integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    nivel integer NOT NULL DEFAULT 0,
    insumo integer
);

-- Price rounding: unidades is the step a price is rounded to (0 = none). Negative ids are not
-- offered for selection.
CREATE TABLE listas_precios_redondeo (
    id integer PRIMARY KEY,
    nombre varchar NOT NULL,
    unidades numeric NOT NULL DEFAULT 0
);
INSERT INTO listas_precios_redondeo (id, nombre, unidades) VALUES
(-1, 'Según la lista', 0), (0, 'Sin redondear', 0), (1, 'A 0.05', 0.05), (2, 'A 0.10', 0.10),
(3, 'A 0.25', 0.25), (4, 'A 0.50', 0.50), (5, 'A 1.00', 1), (6, 'A 5.00', 5), (7, 'A 10.00', 10);

-- Price lists (ListaPrecios): porcentaje is the general discount off the product's price.
CREATE TABLE listas_precios (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    porcentaje numeric NOT NULL DEFAULT 0,
    redondear integer NOT NULL DEFAULT 0 REFERENCES listas_precios_redondeo (id),
    mostrar_como_descuento boolean NOT NULL DEFAULT false
);
-- A list's name is its key for the user (EditarListaPrecios).
CREATE UNIQUE INDEX listas_precios_nombre_key ON listas_precios (nombre);
INSERT INTO listas_precios (id, nombre) VALUES (0, 'GENERAL');

-- Exceptions of a list for a category (percentage) and for a product (percentage or price).
CREATE TABLE listas_precios_categorias (
    id serial PRIMARY KEY,
    lista_precios integer NOT NULL REFERENCES listas_precios (id) ON DELETE CASCADE,
    categoria varchar NOT NULL REFERENCES categorias (id) ON UPDATE CASCADE ON DELETE CASCADE,
    porcentaje numeric DEFAULT 0,
    redondeo integer DEFAULT -1 REFERENCES listas_precios_redondeo (id),
    UNIQUE (lista_precios, categoria)
);
CREATE TABLE listas_precios_productos (
    id serial PRIMARY KEY,
    lista_precios integer NOT NULL REFERENCES listas_precios (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    porcentaje numeric,
    precio numeric,
    precio_dolares numeric,
    redondeo integer DEFAULT -1 REFERENCES listas_precios_redondeo (id),
    UNIQUE (lista_precios, producto)
);

-- Adjustment reasons (MotivoAjuste): saldo 1 adds stock, -1 takes it. Ids 1 and 2 are the ones
-- a stock count generates (Conteo.generarAjustes).
CREATE TABLE motivos_ajustes (
    id serial PRIMARY KEY,
    nombre varchar NOT NULL,
    saldo integer NOT NULL DEFAULT 1 CHECK (saldo IN (1, -1)),
    afecta_costo boolean NOT NULL DEFAULT false
);
INSERT INTO motivos_ajustes (nombre, saldo, afecta_costo) VALUES
('DIFERENCIA NEGATIVA EN CONTEO', -1, false), ('DIFERENCIA POSITIVA EN CONTEO', 1, false);

-- Stock counts (Conteo) and their counted quantities.
CREATE TABLE conteos (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    bodega integer NOT NULL REFERENCES bodegas (id),
    descripcion text,
    fecha_emision date NOT NULL DEFAULT current_date,
    fecha_operacion date DEFAULT current_date,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX conteos_numero_key ON conteos (numero);
CREATE TABLE lineas_conteos (
    id serial PRIMARY KEY,
    conteo integer NOT NULL REFERENCES conteos (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 0,
    observaciones text
);

-- Stock adjustments (Ajuste): the reason's saldo gives the direction of the unsigned lines.
CREATE TABLE ajustes (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    fecha date NOT NULL DEFAULT current_date,
    fecha_operacion date DEFAULT current_date,
    descripcion text,
    bodega integer NOT NULL REFERENCES bodegas (id),
    motivo integer NOT NULL REFERENCES motivos_ajustes (id),
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX ajustes_numero_key ON ajustes (numero);
CREATE TABLE lineas_ajustes (
    id serial PRIMARY KEY,
    ajuste integer NOT NULL REFERENCES ajustes (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 0
);

-- Transfers between warehouses (MovimientoBodega).
CREATE TABLE movimientos_bodega (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    bodega_origen integer NOT NULL REFERENCES bodegas (id),
    bodega_destino integer NOT NULL REFERENCES bodegas (id),
    descripcion text,
    fecha_emision date NOT NULL DEFAULT current_date,
    fecha_operacion date DEFAULT current_date,
    impreso boolean NOT NULL DEFAULT false,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX movimientos_bodega_numero_key ON movimientos_bodega (numero);
CREATE TABLE lineas_movimientos_bodega (
    id serial PRIMARY KEY,
    movimiento_bodega integer NOT NULL REFERENCES movimientos_bodega (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 0
);

-- Warehouse exits (SalidaBodega), charged to a contact, a sale or a project.
CREATE TABLE salidas_bodega (
    id serial PRIMARY KEY,
    numero varchar NOT NULL,
    fecha_emision date NOT NULL DEFAULT current_date,
    fecha_operacion date DEFAULT current_date,
    bodega integer NOT NULL REFERENCES bodegas (id),
    venta integer,
    contacto integer,
    proyecto integer,
    rubro_proyecto integer,
    cobrada boolean NOT NULL DEFAULT false,
    descripcion text,
    usuario varchar DEFAULT current_user
);
CREATE UNIQUE INDEX salidas_bodega_numero_key ON salidas_bodega (numero);
CREATE TABLE lineas_salida_bodega (
    id serial PRIMARY KEY,
    salida_bodega integer NOT NULL REFERENCES salidas_bodega (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 0
);
CREATE TABLE insumos_lineas_salida_bodega (
    id serial PRIMARY KEY,
    linea integer NOT NULL REFERENCES lineas_salida_bodega (id) ON DELETE CASCADE,
    insumo integer NOT NULL REFERENCES productos (id),
    cantidad numeric NOT NULL DEFAULT 0
);

-- Quantity discounts (DescuentoCantidad): for each por_cada units bought, incluye units free, or
-- a percentage or amount off, between fecha_inicio and fecha_fin.
CREATE SCHEMA IF NOT EXISTS motor;
CREATE TABLE motor.descuentos_cantidad (
    id serial PRIMARY KEY,
    descripcion text,
    fecha_inicio date,
    fecha_fin date,
    por_cada numeric DEFAULT 0,
    incluye numeric DEFAULT 0,
    porcentaje_descuento numeric DEFAULT 0,
    monto_descuento numeric DEFAULT 0,
    redondeo integer DEFAULT 0
);
-- The description names the discount (EditarDescuentoCantidad); an empty one is stored as NULL.
CREATE UNIQUE INDEX descuentos_cantidad_descripcion_key ON motor.descuentos_cantidad (descripcion);
CREATE TABLE motor.descuentos_cantidad_productos (
    id serial PRIMARY KEY,
    descuento integer NOT NULL REFERENCES motor.descuentos_cantidad (id) ON DELETE CASCADE,
    producto integer NOT NULL REFERENCES productos (id) ON DELETE CASCADE,
    UNIQUE (descuento, producto)
);

-- Product types, their fields and the option lists the fields draw on; variation bases.
CREATE TABLE motor.productos_tipos (
    id serial PRIMARY KEY,
    nombre text NOT NULL,
    descripcion text
);
CREATE TABLE motor.productos_tipos_listas (
    id serial PRIMARY KEY,
    nombre text NOT NULL,
    descripcion text
);
CREATE TABLE motor.productos_tipos_listas_opciones (
    id serial PRIMARY KEY,
    lista integer NOT NULL REFERENCES motor.productos_tipos_listas (id) ON DELETE CASCADE,
    nombre text NOT NULL,
    fragmento_codigo text,
    fragmento_nombre text
);
CREATE TABLE motor.productos_tipos_campos (
    id serial PRIMARY KEY,
    tipo integer NOT NULL REFERENCES motor.productos_tipos (id) ON DELETE CASCADE,
    nombre text NOT NULL,
    opciones integer REFERENCES motor.productos_tipos_listas (id),
    orden integer
);
CREATE TABLE motor.productos_base_variaciones (
    id serial PRIMARY KEY,
    codigo text NOT NULL,
    nombre text NOT NULL,
    descripcion text
);

-- Units of a reference code (UnidadReferencia) and the projects linked to a code
-- (ProyectoAsociadoCodigoReferencia); the codes themselves are in referencias.codigos.
CREATE SCHEMA IF NOT EXISTS referencias;
CREATE TABLE referencias.unidades (
    id serial PRIMARY KEY,
    padre integer NOT NULL,
    codigo text NOT NULL,
    descripcion text,
    notas text,
    desactivada boolean NOT NULL DEFAULT false,
    stamp timestamp DEFAULT now(),
    usuario text DEFAULT current_user
);
CREATE UNIQUE INDEX unidades_padre_codigo_key ON referencias.unidades (padre, codigo);
CREATE TABLE referencias.proyectos_codigos (
    id serial PRIMARY KEY,
    proyecto integer NOT NULL,
    codigo integer NOT NULL,
    UNIQUE (proyecto, codigo)
);
