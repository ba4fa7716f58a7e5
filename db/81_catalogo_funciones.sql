-- Catalog and inventory: the stock and cost views built from every document that moves goods,
-- the price-list view and its functions, discount limits and quantity discounts.

-- A new extra field of a category goes last in its order.
CREATE FUNCTION categorias_campos_adicionales_orden() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    IF NEW.orden IS NULL THEN
        SELECT COALESCE(max(orden), 0) + 1 INTO NEW.orden
        FROM categorias_campos_adicionales WHERE categoria = NEW.categoria;
    END IF;
    RETURN NEW;
END $$;
CREATE TRIGGER categorias_campos_adicionales_orden BEFORE INSERT ON categorias_campos_adicionales
    FOR EACH ROW EXECUTE PROCEDURE categorias_campos_adicionales_orden();

-- Every movement of stock, one row per product, warehouse and document line: cantidad is signed
-- (+ in, - out). Only products that carry inventory and are not composite have stock; a
-- composite product sold or issued moves its supplies instead (insumos_producto). costo is the
-- unit cost an entry brings in; NULL means it enters at the average cost. Sale lines that were
-- already issued by a warehouse exit (salida_bodega) do not move stock again.
CREATE VIEW movimientos_inventario AS
WITH mov AS (
    -- purchases
    SELECT 'Compra'::text AS tipo, c.id AS documento, c.numero::text AS numero, c.fecha_emision AS fecha,
           COALESCE(l.bodega, c.bodega) AS bodega, l.producto, l.cantidad,
           CASE WHEN l.cantidad <> 0 THEN l.monto / (1 + COALESCE(c.iva, 0)) / l.cantidad END AS costo
    FROM lineas_compras l JOIN compras c ON c.id = l.compra
    WHERE c.es_compra AND NOT COALESCE(c.anulado, false)
    UNION ALL
    -- adjustments: the reason's saldo gives the sign; a reason that affects the cost brings
    -- the goods in at cost 0
    SELECT 'Ajuste', a.id, a.numero, a.fecha, a.bodega, l.producto, l.cantidad * m.saldo,
           CASE WHEN m.saldo > 0 AND m.afecta_costo THEN 0 END
    FROM lineas_ajustes l JOIN ajustes a ON a.id = l.ajuste JOIN motivos_ajustes m ON m.id = a.motivo
    UNION ALL
    -- transfers: out of the origin, into the destination
    SELECT 'Movimiento Bodega', m.id, m.numero, m.fecha_emision, m.bodega_origen, l.producto, -l.cantidad, NULL
    FROM lineas_movimientos_bodega l JOIN movimientos_bodega m ON m.id = l.movimiento_bodega
    UNION ALL
    SELECT 'Movimiento Bodega', m.id, m.numero, m.fecha_emision, m.bodega_destino, l.producto, l.cantidad, NULL
    FROM lineas_movimientos_bodega l JOIN movimientos_bodega m ON m.id = l.movimiento_bodega
    UNION ALL
    -- warehouse exits; one tied to a sale issues what the sale already took from stock
    SELECT 'Salida Bodega', s.id, s.numero, s.fecha_emision, s.bodega, l.producto, -l.cantidad, NULL
    FROM lineas_salida_bodega l JOIN salidas_bodega s ON s.id = l.salida_bodega
    WHERE s.venta IS NULL
    UNION ALL
    -- sales and their returns
    SELECT 'Venta', v.id, v.numero::text, v.fecha_emision, v.bodega, l.producto, -l.cantidad, NULL
    FROM lineas_ventas l JOIN ventas v ON v.id = l.venta
    WHERE NOT COALESCE(v.anulado, false) AND l.producto IS NOT NULL AND l.salida_bodega IS NULL
    UNION ALL
    SELECT 'Devolución Venta', v.id, v.numero::text, v.fecha_emision, v.bodega, d.producto, d.cantidad, NULL
    FROM devoluciones_ventas d JOIN ventas v ON v.id = d.venta
    WHERE NOT COALESCE(v.anulado, false)
    UNION ALL
    -- consignment: goods received from and returned to the supplier
    SELECT 'Recibo Consignación', r.id, r.numero::text, r.fecha_emision, r.bodega, l.producto, l.cantidad, l.monto
    FROM consignacion_lineas_recibos l JOIN consignacion_recibos r ON r.id = l.recibo
    UNION ALL
    SELECT 'Devolución Consignación', d.id, d.numero::text, d.fecha_emision, d.bodega, l.producto, -l.cantidad, NULL
    FROM consignacion_lineas_devoluciones l JOIN consignacion_devoluciones d ON d.id = l.devolucion
)
SELECT mov.tipo, mov.documento, mov.numero, mov.fecha, mov.bodega, mov.producto, mov.cantidad, mov.costo
FROM mov JOIN productos p ON p.id = mov.producto
WHERE p.lleva_inventario AND NOT p.es_compuesto
UNION ALL
SELECT mov.tipo || ' (compuesto)', mov.documento, mov.numero, mov.fecha, mov.bodega, i.insumo,
       mov.cantidad * i.cantidad, NULL
FROM mov JOIN productos p ON p.id = mov.producto
     JOIN insumos_producto i ON i.producto = p.id
     JOIN productos pi ON pi.id = i.insumo
WHERE p.es_compuesto AND mov.tipo IN ('Venta', 'Devolución Venta', 'Salida Bodega')
  AND pi.lleva_inventario AND NOT pi.es_compuesto;

-- Stock per product, warehouse and date: the sum of cantidad up to a date is the stock then.
CREATE VIEW existencias_bodega AS
SELECT producto, bodega, fecha, cantidad, tipo, documento, numero
FROM movimientos_inventario;

-- Running average cost of each product over the documents that move it (transfers and
-- consignment goods leave it alone). Within a day, entries come first (ingresos 0), then exits
-- (ingresos 1), each in numero order. An entry with its own cost moves the average:
-- (valor + cantidad * costo) / (existencia + cantidad); one without enters at the average.
CREATE FUNCTION costo_promedio_movimientos() RETURNS TABLE (
    producto integer, fecha date, tipo text, doc integer, numero text, ingresos integer,
    movimiento numeric, costo_unitario numeric, total_compra numeric, existencia numeric,
    valor_inventario numeric, costo_promedio numeric)
LANGUAGE plpgsql STABLE AS $$
DECLARE
    r record;
    actual integer := NULL;
    ex numeric := 0;
    valor numeric := 0;
    prom numeric := 0;
BEGIN
    FOR r IN
        SELECT m.producto, m.fecha, m.tipo, m.documento, m.numero,
               CASE WHEN m.cantidad >= 0 THEN 0 ELSE 1 END AS ingresos, m.cantidad, m.costo
        FROM movimientos_inventario m
        WHERE m.tipo NOT IN ('Movimiento Bodega', 'Recibo Consignación', 'Devolución Consignación')
        ORDER BY m.producto, m.fecha, 6, m.numero, m.documento
    LOOP
        IF actual IS DISTINCT FROM r.producto THEN
            actual := r.producto; ex := 0; valor := 0; prom := 0;
        END IF;
        producto := r.producto; fecha := r.fecha; tipo := r.tipo; doc := r.documento;
        numero := r.numero; ingresos := r.ingresos; movimiento := r.cantidad;
        IF r.cantidad >= 0 AND r.costo IS NOT NULL THEN
            costo_unitario := r.costo;
            total_compra := round(r.cantidad * r.costo, 2);
            valor := valor + r.cantidad * r.costo;
            ex := ex + r.cantidad;
            IF ex > 0 THEN prom := valor / ex; ELSE prom := r.costo; END IF;
        ELSE
            costo_unitario := prom;
            total_compra := NULL;
            ex := ex + r.cantidad;
            valor := ex * prom;
        END IF;
        existencia := ex;
        valor_inventario := round(valor, 2);
        costo_promedio := round(prom, 4);
        RETURN NEXT;
    END LOOP;
END $$;

CREATE VIEW costo_promedio AS SELECT * FROM costo_promedio_movimientos();

-- The average cost of a product at the end of a date (used after a branch import).
CREATE FUNCTION calcular_costo_promedio(p_producto integer, p_fecha date) RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT COALESCE((SELECT costo_promedio FROM costo_promedio
                     WHERE producto = p_producto AND fecha <= p_fecha
                     ORDER BY fecha DESC, numero DESC, ingresos DESC LIMIT 1), 0);
$$;

-- The unit cost of the last consignment receipt of each product up to a date.
CREATE FUNCTION costo_ultimo_recibo_consignacion(p_fecha date) RETURNS TABLE (producto integer, costo numeric)
LANGUAGE sql STABLE AS $$
    SELECT DISTINCT ON (l.producto) l.producto, l.monto
    FROM consignacion_lineas_recibos l JOIN consignacion_recibos r ON r.id = l.recibo
    WHERE r.fecha_emision <= p_fecha
    ORDER BY l.producto, r.fecha_emision DESC, l.id DESC;
$$;

-- The extra fields of a product's category with the product's values.
CREATE FUNCTION lista_campos_adicionales_producto(p_producto integer)
RETURNS TABLE (id integer, nombre text, valor text, id_campo integer)
LANGUAGE sql STABLE AS $$
    SELECT v.id, c.nombre, v.valor, c.id
    FROM productos p JOIN categorias_campos_adicionales c ON c.categoria = p.categoria
         LEFT JOIN productos_campos_adicionales v ON v.producto = p.id AND v.campo = c.id
    WHERE p.id = p_producto
    ORDER BY c.orden, c.id;
$$;

-- Rounds a price to the step of a rounding id (listas_precios_redondeo); 0 or unknown: as is.
CREATE FUNCTION redondear_precio(p_precio numeric, p_redondeo integer) RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT CASE WHEN COALESCE(r.unidades, 0) > 0 THEN round(p_precio / r.unidades) * r.unidades
                ELSE round(p_precio, 2) END
    FROM (SELECT (SELECT unidades FROM listas_precios_redondeo WHERE id = p_redondeo) AS unidades) r;
$$;

-- The price of every product and the discount of every category in every price list. A
-- product's price comes from its own exception (a price, or a percentage off its price), else its
-- category's percentage, else the list's general percentage; the rounding is the exception's
-- unless that is -1 (as the list). id is the exception's id, 0 where the list's rule applies.
CREATE VIEW precios_productos AS
SELECT base.*,
       round(base.precio_producto - base.precio_actual, 2) AS descuento,
       base.precio_actual AS precio_actual_descontado,
       round(base.precio_dolares_producto - base.precio_dolares_actual, 2) AS descuento_dolares,
       (SELECT nombre FROM listas_precios_redondeo WHERE id = base.redondeo) AS nombre_redondeo
FROM (
    SELECT COALESCE(lpp.id, 0) AS id, l.id AS id_lista, 'Producto'::text AS tipo, p.id::text AS id_item,
           p.categoria, p.codigo::text AS codigo, p.nombre::text AS nombre,
           CASE WHEN lpp.id IS NOT NULL THEN 'Producto' WHEN lpc.id IS NOT NULL THEN 'Categoría' ELSE 'General' END AS aplicado_en,
           CASE WHEN lpp.id IS NOT NULL THEN lpp.porcentaje WHEN lpc.id IS NOT NULL THEN lpc.porcentaje ELSE l.porcentaje END AS porcentaje_lista,
           lpp.precio AS precio_lista,
           CASE WHEN COALESCE(lpp.redondeo, -1) >= 0 THEN lpp.redondeo
                WHEN lpp.id IS NULL AND COALESCE(lpc.redondeo, -1) >= 0 THEN lpc.redondeo
                ELSE l.redondear END AS redondeo,
           COALESCE(p.precio, 0) AS precio_producto,
           COALESCE(p.precio_dolares, 0) AS precio_dolares_producto,
           CASE WHEN lpp.precio IS NOT NULL THEN lpp.precio
                ELSE redondear_precio(COALESCE(p.precio, 0) * (1 - COALESCE(CASE WHEN lpp.id IS NOT NULL THEN lpp.porcentaje WHEN lpc.id IS NOT NULL THEN lpc.porcentaje ELSE l.porcentaje END, 0)),
                                      CASE WHEN COALESCE(lpp.redondeo, -1) >= 0 THEN lpp.redondeo
                                           WHEN lpp.id IS NULL AND COALESCE(lpc.redondeo, -1) >= 0 THEN lpc.redondeo
                                           ELSE l.redondear END) END AS precio_actual,
           CASE WHEN lpp.precio_dolares IS NOT NULL THEN lpp.precio_dolares
                ELSE round(COALESCE(p.precio_dolares, 0) * (1 - COALESCE(CASE WHEN lpp.id IS NOT NULL THEN lpp.porcentaje WHEN lpc.id IS NOT NULL THEN lpc.porcentaje ELSE l.porcentaje END, 0)), 2) END AS precio_dolares_actual
    FROM listas_precios l CROSS JOIN productos p
         LEFT JOIN listas_precios_productos lpp ON lpp.lista_precios = l.id AND lpp.producto = p.id
         LEFT JOIN listas_precios_categorias lpc ON lpc.lista_precios = l.id AND lpc.categoria = p.categoria
    WHERE NOT p.desactivado
    UNION ALL
    SELECT COALESCE(lpc.id, 0), l.id, 'Categoría', c.id::text, c.grupo::text, NULL, c.id::text,
           CASE WHEN lpc.id IS NOT NULL THEN 'Categoría' ELSE 'General' END,
           COALESCE(lpc.porcentaje, l.porcentaje), NULL,
           CASE WHEN COALESCE(lpc.redondeo, -1) >= 0 THEN lpc.redondeo ELSE l.redondear END,
           NULL, NULL, NULL, NULL
    FROM listas_precios l CROSS JOIN categorias c
         LEFT JOIN listas_precios_categorias lpc ON lpc.lista_precios = l.id AND lpc.categoria = c.id
) base;

-- Gives the categories a percentage exception in a list (new or replacing the one there).
CREATE FUNCTION lista_precios_excepciones_categorias(p_lista integer, p_redondeo integer, p_porcentaje numeric, p_categorias varchar[])
RETURNS void LANGUAGE sql AS $$
    INSERT INTO listas_precios_categorias (lista_precios, categoria, porcentaje, redondeo)
    SELECT p_lista, c, p_porcentaje, p_redondeo FROM unnest(p_categorias) AS c
    ON CONFLICT (lista_precios, categoria) DO UPDATE SET porcentaje = EXCLUDED.porcentaje, redondeo = EXCLUDED.redondeo;
$$;

-- Gives the products an exception in a list: a percentage (p_precio NULL) or a price
-- (p_porcentaje NULL), the dollar price at the general exchange rate.
CREATE FUNCTION lista_precios_excepciones_productos(p_lista integer, p_redondeo integer, p_porcentaje numeric, p_precio numeric, p_productos integer[])
RETURNS void LANGUAGE sql AS $$
    INSERT INTO listas_precios_productos (lista_precios, producto, porcentaje, precio, precio_dolares, redondeo)
    SELECT p_lista, pr, p_porcentaje, p_precio,
           round(p_precio / NULLIF((SELECT tasa_dolares FROM parametros ORDER BY id LIMIT 1), 0), 2), p_redondeo
    FROM unnest(p_productos) AS pr
    ON CONFLICT (lista_precios, producto) DO UPDATE SET porcentaje = EXCLUDED.porcentaje, precio = EXCLUDED.precio,
        precio_dolares = EXCLUDED.precio_dolares, redondeo = EXCLUDED.redondeo;
$$;

-- The discount limit that applies to each product and category: its own when set (not -1),
-- else its category's, else the catalog's (parametros). excepcion says where it comes from.
CREATE VIEW limites_descuento_productos AS
SELECT p.id::text AS id, 'Producto'::text AS tipo, p.categoria::text AS categoria, p.codigo::text AS codigo,
       p.nombre::text AS nombre, p.precio,
       CASE WHEN p.limite_descuento <> -1 THEN CASE WHEN p.limite_descuento_tipo = 'porcentaje' THEN p.limite_descuento END
            WHEN c.limite_descuento <> -1 THEN CASE WHEN c.limite_descuento_tipo = 'porcentaje' THEN c.limite_descuento END
            WHEN g.limite <> -1 THEN g.limite END AS porcentaje,
       CASE WHEN p.limite_descuento <> -1 THEN CASE WHEN p.limite_descuento_tipo = 'monto' THEN p.limite_descuento END
            WHEN c.limite_descuento <> -1 THEN CASE WHEN c.limite_descuento_tipo = 'monto' THEN c.limite_descuento END END AS monto,
       CASE WHEN p.limite_descuento <> -1 THEN 'Producto' WHEN c.limite_descuento <> -1 THEN 'Categoría' ELSE 'Catálogo' END AS excepcion
FROM productos p JOIN categorias c ON c.id = p.categoria
     CROSS JOIN (SELECT COALESCE((SELECT limite_descuento_porcentaje_catalogo FROM parametros ORDER BY id LIMIT 1), -1) AS limite) g
WHERE NOT p.desactivado
UNION ALL
SELECT c.id::text, 'Categoría', c.grupo::text, NULL, c.id::text, NULL,
       CASE WHEN c.limite_descuento <> -1 THEN CASE WHEN c.limite_descuento_tipo = 'porcentaje' THEN c.limite_descuento END
            WHEN g.limite <> -1 THEN g.limite END,
       CASE WHEN c.limite_descuento <> -1 AND c.limite_descuento_tipo = 'monto' THEN c.limite_descuento END,
       CASE WHEN c.limite_descuento <> -1 THEN 'Categoría' ELSE 'Catálogo' END
FROM categorias c
     CROSS JOIN (SELECT COALESCE((SELECT limite_descuento_porcentaje_catalogo FROM parametros ORDER BY id LIMIT 1), -1) AS limite) g;

-- Checks a sale line's discount (LimitesDescuentoProductos.validar): p_descuento is the line's
-- discount amount on p_cantidad units at p_monto each. Against the product's limit in
-- limites_descuento_productos, a percentage (a fraction: 0.10 is 10 %) bounds the discount over
-- cantidad * monto, an amount bounds the discount on each unit. Over the limit it raises Q3001
-- with the reason; else, or with no limit, it returns true.
CREATE FUNCTION validar_limite_descuento(p_producto integer, p_cantidad numeric, p_descuento numeric, p_monto numeric)
RETURNS boolean LANGUAGE plpgsql STABLE AS $$
DECLARE
    l record;
BEGIN
    SELECT porcentaje, monto, excepcion INTO l FROM limites_descuento_productos WHERE tipo = 'Producto' AND id = p_producto::text;
    IF l.porcentaje IS NOT NULL AND p_descuento > round(p_cantidad * p_monto * l.porcentaje, 2) THEN
        RAISE EXCEPTION USING ERRCODE = 'Q3001',
            MESSAGE = format('El descuento de %s supera el límite de %s%% (%s).', round(p_descuento, 2), round(l.porcentaje * 100, 3)::float8, lower(l.excepcion));
    END IF;
    IF l.monto IS NOT NULL AND p_descuento > round(p_cantidad * l.monto, 2) THEN
        RAISE EXCEPTION USING ERRCODE = 'Q3001',
            MESSAGE = format('El descuento de %s supera el límite de %s por unidad (%s).', round(p_descuento, 2), round(l.monto, 2), lower(l.excepcion));
    END IF;
    RETURN true;
END;
$$;

-- The state of a quantity discount on a date.
CREATE FUNCTION motor.estado_descuento_cantidad(p_hoy date, p_inicio date, p_fin date) RETURNS text
LANGUAGE sql IMMUTABLE AS $$
    SELECT CASE WHEN p_inicio IS NOT NULL AND p_hoy < p_inicio THEN 'Por Iniciar'
                WHEN p_fin IS NOT NULL AND p_hoy > p_fin THEN 'Vencido'
                ELSE 'Vigente' END;
$$;

-- What a customer pays for each quantity from p_desde to p_hasta of a product at p_precio
-- under its quantity discount in force on p_fecha (else its latest one): of every por_cada +
-- incluye units, incluye units get the discount (porcentaje_descuento of the price, or
-- monto_descuento off each). con_descuento is how many units got it.
CREATE FUNCTION motor.descuentos_proyeccion_producto(p_producto integer, p_precio numeric, p_desde numeric, p_hasta numeric, p_fecha date)
RETURNS TABLE (cantidad numeric, con_descuento numeric, unitario numeric, total numeric)
LANGUAGE plpgsql STABLE AS $$
DECLARE
    d record;
    n integer;
    grupo numeric;
    rebaja numeric;
BEGIN
    SELECT dc.* INTO d
    FROM motor.descuentos_cantidad dc JOIN motor.descuentos_cantidad_productos dp ON dp.descuento = dc.id
    WHERE dp.producto = p_producto
    ORDER BY (COALESCE(dc.fecha_inicio, p_fecha) <= p_fecha AND COALESCE(dc.fecha_fin, p_fecha) >= p_fecha) DESC, dc.id DESC
    LIMIT 1;
    grupo := COALESCE(d.por_cada, 0) + COALESCE(d.incluye, 0);
    IF COALESCE(d.monto_descuento, 0) > 0 THEN
        rebaja := LEAST(d.monto_descuento, p_precio);
    ELSE
        rebaja := p_precio * COALESCE(d.porcentaje_descuento, 0);
    END IF;
    FOR n IN GREATEST(COALESCE(p_desde, 1), 1)::integer .. GREATEST(COALESCE(p_hasta, 1), 1)::integer LOOP
        cantidad := n;
        IF d.id IS NULL OR grupo <= 0 OR COALESCE(d.incluye, 0) <= 0 THEN
            con_descuento := 0;
        ELSE
            con_descuento := floor(n / grupo) * d.incluye + GREATEST(n - floor(n / grupo) * grupo - d.por_cada, 0);
        END IF;
        total := round(n * p_precio - con_descuento * rebaja, 2);
        unitario := round(total / n, 4);
        RETURN NEXT;
    END LOOP;
END $$;

-- The variations of a base product for a product type: one per combination of the options of
-- the type's fields, the code and name built from the base's and the options' fragments.
-- campo_opcion pairs each field with its option ({{campo, opcion}, ...}).
CREATE FUNCTION motor.generar_variaciones_productos(p_base integer, p_tipo integer)
RETURNS TABLE (codigo text, nombre text, campo_opcion integer[])
LANGUAGE sql STABLE AS $$
    WITH RECURSIVE campos AS (
        SELECT row_number() OVER (ORDER BY c.orden, c.id) AS n, c.id, c.opciones
        FROM motor.productos_tipos_campos c WHERE c.tipo = p_tipo AND c.opciones IS NOT NULL
    ), combinaciones AS (
        SELECT 0::bigint AS n, b.codigo::text AS codigo, b.nombre::text AS nombre, ARRAY[]::integer[] AS co
        FROM motor.productos_base_variaciones b WHERE b.id = p_base
        UNION ALL
        SELECT k.n + 1, k.codigo || COALESCE(o.fragmento_codigo, ''), k.nombre || ' ' || COALESCE(o.fragmento_nombre, o.nombre),
               k.co || ARRAY[[c.id, o.id]]
        FROM combinaciones k JOIN campos c ON c.n = k.n + 1
             JOIN motor.productos_tipos_listas_opciones o ON o.lista = c.opciones
    )
    SELECT codigo, nombre, co FROM combinaciones
    WHERE n = (SELECT count(*) FROM campos) AND n > 0;
$$;

ALTER TABLE referencias.unidades ADD FOREIGN KEY (padre) REFERENCES referencias.codigos (id) ON DELETE CASCADE;
ALTER TABLE referencias.proyectos_codigos ADD FOREIGN KEY (codigo) REFERENCES referencias.codigos (id) ON DELETE CASCADE;
