-- Contacts area: code lists, foreign keys to other areas' tables, views and functions.
-- Loaded after every table exists.

-- MINTRAB code lists read by the employee tabs of EditarContacto (codigo must cast to integer).
INSERT INTO clases (clase, codigo, descripcion) VALUES
    ('mintrab.pueblo_pertenencia', '1', 'Maya'),
    ('mintrab.pueblo_pertenencia', '2', 'Garífuna'),
    ('mintrab.pueblo_pertenencia', '3', 'Xinka'),
    ('mintrab.pueblo_pertenencia', '4', 'Ladino / Mestizo'),
    ('mintrab.pueblo_pertenencia', '5', 'Otro'),
    ('mintrab.nivel_academico', '1', 'Ninguno'),
    ('mintrab.nivel_academico', '2', 'Primaria'),
    ('mintrab.nivel_academico', '3', 'Básicos'),
    ('mintrab.nivel_academico', '4', 'Diversificado'),
    ('mintrab.nivel_academico', '5', 'Universitario'),
    ('mintrab.nivel_academico', '6', 'Postgrado'),
    ('mintrab.comunidad_linguistica', '1', 'Español'),
    ('mintrab.comunidad_linguistica', '2', 'K''iche'''),
    ('mintrab.comunidad_linguistica', '3', 'Q''eqchi'''),
    ('mintrab.comunidad_linguistica', '4', 'Kaqchikel'),
    ('mintrab.comunidad_linguistica', '5', 'Mam'),
    ('mintrab.comunidad_linguistica', '6', 'Garífuna'),
    ('mintrab.comunidad_linguistica', '7', 'Xinka'),
    ('mintrab.comunidad_linguistica', '8', 'Otra'),
    ('mintrab.codigo_ocupacion', '1', 'Directores y gerentes'),
    ('mintrab.codigo_ocupacion', '2', 'Profesionales científicos e intelectuales'),
    ('mintrab.codigo_ocupacion', '3', 'Técnicos y profesionales de nivel medio'),
    ('mintrab.codigo_ocupacion', '4', 'Personal de apoyo administrativo'),
    ('mintrab.codigo_ocupacion', '5', 'Trabajadores de los servicios y vendedores'),
    ('mintrab.codigo_ocupacion', '6', 'Agricultores y trabajadores agropecuarios'),
    ('mintrab.codigo_ocupacion', '7', 'Oficiales, operarios y artesanos'),
    ('mintrab.codigo_ocupacion', '8', 'Operadores de instalaciones y máquinas'),
    ('mintrab.codigo_ocupacion', '9', 'Ocupaciones elementales')
ON CONFLICT DO NOTHING;

-- New contacts get municipio 0 (EditarContacto), and Contacto looks every municipio but
-- Integer.MinValue up, so 0 stands for "none".
INSERT INTO municipios (id, municipio, departamento) VALUES (0, 'NO ASIGNADO', 'NO ASIGNADO')
ON CONFLICT DO NOTHING;

-- A project's contracts go with it, and a contract's lines with the contract.
ALTER TABLE contratos ADD FOREIGN KEY (proyecto) REFERENCES proyectos (id) ON DELETE CASCADE;
ALTER TABLE contratos_detalle ADD FOREIGN KEY (contrato) REFERENCES contratos (id) ON DELETE CASCADE;
ALTER TABLE productos_codigos_proveedores ADD FOREIGN KEY (producto) REFERENCES productos (id) ON DELETE CASCADE;

-- A contact that documents name can't be deleted (Contacto.delete shows the refusal); merging
-- (Contacto.unificar) first moves each of these references to the contact that is kept.
ALTER TABLE boletas_ausencias ADD FOREIGN KEY (empleado) REFERENCES contactos (id);
ALTER TABLE boletas_sueldos ADD FOREIGN KEY (empleado) REFERENCES contactos (id);
ALTER TABLE boletas_sueldos_anticipos ADD FOREIGN KEY (empleado) REFERENCES contactos (id);
ALTER TABLE compras ADD FOREIGN KEY (proveedor) REFERENCES contactos (id);
ALTER TABLE consignacion_devoluciones ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE consignacion_recibos ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE contratos_trabajo ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE cotizaciones ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE encargados_servicios ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE entregas_ventas ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE fondos_bancos ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE hojas_trabajo ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE notas_compras ADD FOREIGN KEY (proveedor) REFERENCES contactos (id);
ALTER TABLE notas_ventas ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE ordenes_compra ADD FOREIGN KEY (proveedor) REFERENCES contactos (id);
ALTER TABLE prestamos_terceros ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE prestamos_terceros_recibos ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE proyectos ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE recibos_caja ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE retenciones ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE salidas_bodega ADD FOREIGN KEY (contacto) REFERENCES contactos (id);
ALTER TABLE ventas ADD FOREIGN KEY (cliente) REFERENCES contactos (id);
ALTER TABLE ventas ADD FOREIGN KEY (solicitante) REFERENCES contactos (id);

-- EditarVehiculo writes line or type 0 when its combo is empty; it is stored as NULL, the "none"
-- that the keys accept and Vehiculo reads back.
CREATE FUNCTION vehiculos_sin_linea_ni_tipo() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    NEW.linea := NULLIF(NEW.linea, 0);
    NEW.tipo := NULLIF(NEW.tipo, 0);
    RETURN NEW;
END $$;
CREATE TRIGGER vehiculos_sin_linea_ni_tipo BEFORE INSERT OR UPDATE ON vehiculos
    FOR EACH ROW EXECUTE PROCEDURE vehiculos_sin_linea_ni_tipo();

-- The contact list: tipo says from the contact's documents whether it is a client, a supplier
-- and/or an employee (the type filter of Gui.Contactos looks for 'Client', 'Proveedor', 'Emplead').
CREATE VIEW lista_contactos AS
SELECT c.id,
       concat_ws(', ',
           CASE WHEN EXISTS (SELECT 1 FROM ventas x WHERE x.cliente = c.id)
                  OR EXISTS (SELECT 1 FROM cotizaciones x WHERE x.cliente = c.id)
                  OR EXISTS (SELECT 1 FROM recibos_caja x WHERE x.cliente = c.id)
                  OR EXISTS (SELECT 1 FROM proyectos x WHERE x.cliente = c.id)
                  OR EXISTS (SELECT 1 FROM hojas_trabajo x WHERE x.cliente = c.id) THEN 'Cliente' END,
           CASE WHEN EXISTS (SELECT 1 FROM compras x WHERE x.proveedor = c.id)
                  OR EXISTS (SELECT 1 FROM ordenes_compra x WHERE x.proveedor = c.id)
                  OR EXISTS (SELECT 1 FROM consignacion_recibos x WHERE x.contacto = c.id)
                  OR EXISTS (SELECT 1 FROM productos_codigos_proveedores x WHERE x.proveedor = c.id) THEN 'Proveedor' END,
           CASE WHEN EXISTS (SELECT 1 FROM contratos_trabajo x WHERE x.contacto = c.id)
                  OR EXISTS (SELECT 1 FROM boletas_sueldos x WHERE x.empleado = c.id)
                  OR EXISTS (SELECT 1 FROM encargados_servicios x WHERE x.contacto = c.id) THEN 'Empleado' END
       ) AS tipo,
       c.nit,
       COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura) AS nombre,
       c.nombre_factura,
       vd.nombres || COALESCE(' ' || NULLIF(vd.apellidos, ''), '') AS nombre_vendedor,
       c.segmento,
       COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura)
           || COALESCE(' - ' || NULLIF(c.nit, ''), '') AS descripcion
FROM contactos c
     LEFT JOIN vendedores vd ON c.vendedor = vd.id;

-- What has been paid on a sale up to a date: the payment made with the sale, the lines of cash
-- receipts, the advances tied to it and the credit notes.
CREATE FUNCTION abonos_venta(p_venta integer, p_al date)
RETURNS TABLE (tipo text, id integer, fecha date, numero text, monto numeric)
LANGUAGE sql STABLE AS $$
    SELECT 'Pago en venta'::text, v.id, v.fecha_emision, concat_ws(' ', v.serie, v.numero), p.monto
    FROM ventas v
         CROSS JOIN LATERAL (SELECT LEAST(COALESCE(v.monto, 0),
                 COALESCE(v.pago_efectivo, 0) + COALESCE(v.pago_tarjeta, 0) + COALESCE(v.pago_cheque, 0)
                 + round(COALESCE(v.pago_dolares, 0) * COALESCE(v.tasa_dolares, 0), 2)
                 - COALESCE(v.vuelto_efectivo, 0) - round(COALESCE(v.vuelto_dolares, 0) * COALESCE(v.tasa_dolares, 0), 2)) AS monto) p
    WHERE v.id = p_venta AND v.fecha_emision <= p_al AND p.monto > 0
    UNION ALL
    SELECT 'Recibo de Caja', r.id, r.emision, r.numero::text, l.monto
    FROM lineas_recibos_caja l JOIN recibos_caja r ON l.recibo_caja = r.id
    WHERE l.venta = p_venta AND r.emision <= p_al
    UNION ALL
    SELECT 'Anticipo', r.id, r.emision, r.numero::text, r.monto
    FROM recibos_caja r
    WHERE r.venta = p_venta AND r.es_anticipo AND r.emision <= p_al
    UNION ALL
    SELECT 'Nota de Crédito', n.id, n.fecha_emision, concat_ws(' ', n.serie, n.numero), l.monto
    FROM lineas_notas_ventas l JOIN notas_ventas n ON l.nota_venta = n.id
    WHERE l.venta = p_venta AND NOT COALESCE(n.anulado, false) AND n.fecha_emision <= p_al
$$;

-- Balance of a sale on a date (0 for a voided sale).
CREATE FUNCTION saldo_venta(p_venta integer, p_al date) RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT CASE WHEN COALESCE(v.anulado, false) THEN 0
                ELSE COALESCE(v.monto, 0) - COALESCE((SELECT sum(a.monto) FROM abonos_venta(v.id, p_al) a), 0) END
    FROM ventas v WHERE v.id = p_venta
$$;

-- Accounts receivable on a date: every sale issued up to then with a balance left.
CREATE FUNCTION cuentas_por_cobrar_al(p_al date)
RETURNS TABLE (venta integer, tipo text, cliente integer, nombre varchar, nit varchar, fecha date,
               vence date, dias integer, numero text, total numeric, abonado numeric, saldo numeric,
               es_dolarizada boolean, total_dolares numeric, saldo_dolares numeric,
               id_vendedor integer, vendedor text, direccion text, telefono varchar)
LANGUAGE sql STABLE AS $$
    SELECT v.id, 'Venta'::text, v.cliente,
           COALESCE(nombre_cliente(c.nombres, c.apellidos, c.empresa), c.nombre_factura, v.nombre),
           COALESCE(NULLIF(v.nit, ''), c.nit), v.fecha_emision,
           v.fecha_emision + COALESCE(v.vence, 0), p_al - (v.fecha_emision + COALESCE(v.vence, 0)),
           concat_ws(' ', v.serie, v.numero), v.monto, v.monto - s.saldo, s.saldo,
           COALESCE(v.es_dolarizada, false), v.monto_dolares,
           CASE WHEN COALESCE(v.es_dolarizada, false) AND v.tasa_dolares > 0 THEN round(s.saldo / v.tasa_dolares, 2) ELSE 0 END,
           v.vendedor, vd.nombres || COALESCE(' ' || NULLIF(vd.apellidos, ''), ''),
           concat_ws(' ', c.direccion, 'Zona ' || NULLIF(c.zona, ''), c.direccion2), c.telefono
    FROM ventas v
         LEFT JOIN contactos c ON v.cliente = c.id
         LEFT JOIN vendedores vd ON v.vendedor = vd.id
         CROSS JOIN LATERAL (SELECT saldo_venta(v.id, p_al) AS saldo) s
    WHERE NOT COALESCE(v.anulado, false) AND v.fecha_emision <= p_al AND abs(s.saldo) >= 0.01
$$;

-- The amounts on which commissions are paid between two dates, one row per sale and kind of
-- amount. emitidas: the sales issued; otherwise what was collected (paid with the sale, cash
-- receipt lines and advances). The rules of reglas_comisiones (row 1) apply: the card
-- commission, the IVA and, with IVA, a 5 % ISR are taken off the amount to give base.
CREATE FUNCTION comisiones_base(p_del date, p_al date, p_emitidas boolean)
RETURNS TABLE (venta integer, vendedor integer, cliente integer, fecha date, numero text,
               total numeric, base numeric)
LANGUAGE sql STABLE AS $$
    WITH r AS (
        SELECT COALESCE(bool_or(descontar_iva), false) AS iva, COALESCE(bool_or(descontar_isr), false) AS isr,
               COALESCE(bool_or(descontar_tarjeta_credito), false) AS tarjeta
        FROM reglas_comisiones WHERE id = 1
    ), montos AS (
        SELECT v.id AS venta, v.fecha_emision AS fecha, v.monto AS total,
               round(COALESCE(v.pago_tarjeta, 0) * COALESCE(v.comision_tarjeta, 0), 2) AS tarjeta
        FROM ventas v
        WHERE p_emitidas AND NOT COALESCE(v.anulado, false) AND v.fecha_emision BETWEEN p_del AND p_al
        UNION ALL
        SELECT a.id, a.fecha, a.monto,
               CASE WHEN a.monto = v.monto THEN round(COALESCE(v.pago_tarjeta, 0) * COALESCE(v.comision_tarjeta, 0), 2) ELSE 0 END
        FROM ventas v CROSS JOIN LATERAL abonos_venta(v.id, p_al) a
        WHERE NOT p_emitidas AND NOT COALESCE(v.anulado, false) AND v.fecha_emision BETWEEN p_del AND p_al
              AND a.tipo = 'Pago en venta'
        UNION ALL
        SELECT l.venta, r.emision, l.monto,
               CASE WHEN r.monto > 0 THEN round(COALESCE(r.pago_tarjeta, 0) * COALESCE(r.comision_tarjeta, 0) * l.monto / r.monto, 2) ELSE 0 END
        FROM lineas_recibos_caja l JOIN recibos_caja r ON l.recibo_caja = r.id
        WHERE NOT p_emitidas AND r.emision BETWEEN p_del AND p_al
        UNION ALL
        SELECT r.venta, r.emision, r.monto, round(COALESCE(r.pago_tarjeta, 0) * COALESCE(r.comision_tarjeta, 0), 2)
        FROM recibos_caja r
        WHERE NOT p_emitidas AND r.es_anticipo AND r.venta IS NOT NULL AND r.emision BETWEEN p_del AND p_al
    )
    SELECT m.venta, v.vendedor, v.cliente, m.fecha, concat_ws(' ', v.serie, v.numero), m.total,
           round((m.total - CASE WHEN r.tarjeta THEN m.tarjeta ELSE 0 END)
                 / CASE WHEN r.iva THEN 1 + COALESCE(v.iva, 0) ELSE 1 END
                 * CASE WHEN r.iva AND r.isr THEN 0.95 ELSE 1 END, 2)
    FROM montos m JOIN ventas v ON m.venta = v.id CROSS JOIN r
    WHERE NOT COALESCE(v.anulado, false)
$$;

-- A contact's documents between two dates, as HistorialContacto lists them: tipo is the text the
-- document classes report. Salary documents only when sueldos is true.
CREATE FUNCTION historial_contacto(p_contacto integer, p_del date, p_al date, p_sueldos boolean)
RETURNS TABLE (id integer, fecha date, tipo text, numero text, descripcion text, monto numeric,
               saldo numeric, anulado boolean)
LANGUAGE sql STABLE AS $$
    SELECT v.id, v.fecha_emision, 'Venta'::text, concat_ws(' ', v.serie, v.numero), v.concepto::text,
           v.monto, saldo_venta(v.id, p_al), COALESCE(v.anulado, false)
    FROM ventas v WHERE v.cliente = p_contacto AND v.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT r.id, r.emision, 'Recibo de Caja', r.numero::text, r.observaciones::text, r.monto, NULL::numeric, false
    FROM recibos_caja r WHERE r.cliente = p_contacto AND r.emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT n.id, n.fecha_emision, 'Nota de Crédito', concat_ws(' ', n.serie, n.numero), n.concepto::text,
           n.monto, NULL, COALESCE(n.anulado, false)
    FROM notas_ventas n WHERE n.cliente = p_contacto AND n.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT x.id, x.fecha_emision, CASE WHEN COALESCE(x.es_compra, true) THEN 'Compra' ELSE 'Gasto' END,
           concat_ws(' ', x.serie, x.numero), x.concepto::text, x.monto, NULL, COALESCE(x.anulado, false)
    FROM compras x WHERE x.proveedor = p_contacto AND x.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT s.id, s.fecha_emision, 'Salida de Bodega', s.id::text, s.descripcion::text, NULL, NULL, false
    FROM salidas_bodega s WHERE s.contacto = p_contacto AND s.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT e.id, e.fecha_entrega, 'Entrega Venta', e.numero::text, e.observaciones::text, NULL, NULL, false
    FROM entregas_ventas e WHERE e.contacto = p_contacto AND e.fecha_entrega BETWEEN p_del AND p_al
    UNION ALL
    SELECT h.id, h.fecha_emision, 'Hoja de Trabajo', h.numero::text, h.descripcion::text, h.precio_servicio, NULL, false
    FROM hojas_trabajo h WHERE h.cliente = p_contacto AND h.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT r.id, r.fecha_emision, 'Recibo de Consignación', concat_ws(' ', r.serie, r.numero), r.descripcion, r.monto, NULL, false
    FROM consignacion_recibos r WHERE r.contacto = p_contacto AND r.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT d.id, d.fecha_emision, 'Devolución de Consignación', concat_ws(' ', d.serie, d.numero), d.descripcion, NULL, NULL, false
    FROM consignacion_devoluciones d WHERE d.contacto = p_contacto AND d.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT p.id, p.fecha_emision,
           'Préstamo a Empleado' || CASE WHEN p.monto < 0 THEN ' (por pagar)' ELSE ' (por cobrar)' END,
           p.numero::text, p.descripcion, p.monto,
           p.monto - COALESCE((SELECT sum(l.monto) FROM lineas_prestamos_terceros l
                               WHERE l.prestamo_terceros = p.id AND (l.boleta_sueldo IS NOT NULL OR l.recibo IS NOT NULL)), 0),
           false
    FROM prestamos_terceros p WHERE p.contacto = p_contacto AND p.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT r.id, r.fecha_emision, 'Recibo de Préstamo a Empleado', r.numero::text, r.observaciones::text, r.monto, NULL, false
    FROM prestamos_terceros_recibos r WHERE r.contacto = p_contacto AND r.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT a.id, a.fecha_emision, 'Boleta de ' || a.tipo, concat_ws(' ', a.serie, a.numero), a.descripcion, a.cantidad, NULL, false
    FROM boletas_ausencias a WHERE a.empleado = p_contacto AND a.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT b.id, b.fecha_emision, 'Boleta de Pago de Sueldo', concat_ws(' ', b.serie, b.numero), b.concepto::text,
           b.monto, NULL, COALESCE(b.anulado, false)
    FROM boletas_sueldos b WHERE p_sueldos AND b.empleado = p_contacto AND b.fecha_emision BETWEEN p_del AND p_al
    UNION ALL
    SELECT a.id, a.fecha_emision, 'Anticipo de Sueldo', concat_ws(' ', a.serie, a.numero), a.descripcion::text, a.monto, NULL, false
    FROM boletas_sueldos_anticipos a WHERE p_sueldos AND a.empleado = p_contacto AND a.fecha_emision BETWEEN p_del AND p_al
$$;

-- Severance of each employee at a date (Guatemala): the last contract started by then gives the
-- monthly salary (sueldo_base); the relation starts with the first contract. fin is the contract's
-- end, or the date when it is still running. indemnizacion is one salary plus its sixths of
-- aguinaldo and bono 14 per year worked; aguinaldo runs from December 1 and bono 14 from July 1;
-- vacaciones are 15 days a year for the current year of service.
CREATE FUNCTION calculo_prestaciones(p_fecha date)
RETURNS TABLE (id_empleado integer, nombre varchar, puesto varchar, inicio date, fin date,
               dias_laborados integer, sueldo numeric, indemnizacion numeric, aguinaldo numeric,
               bono14 numeric, vacaciones numeric, total numeric)
LANGUAGE sql STABLE AS $$
    WITH ultimo AS (
        SELECT DISTINCT ON (ct.contacto) ct.contacto, ct.nombre_puesto, ct.fin,
               COALESCE(ct.sueldo_base, 0) AS sueldo
        FROM contratos_trabajo ct
        WHERE ct.inicio <= p_fecha
        ORDER BY ct.contacto, ct.inicio DESC, ct.id DESC
    ), datos AS (
        SELECT u.contacto, u.nombre_puesto, u.sueldo,
               (SELECT min(ct.inicio) FROM contratos_trabajo ct WHERE ct.contacto = u.contacto) AS inicio,
               LEAST(COALESCE(u.fin, p_fecha), p_fecha) AS fin
        FROM ultimo u
    ), dias AS (
        SELECT d.*, (d.fin - d.inicio + 1) AS laborados,
               (d.fin - GREATEST(d.inicio, make_date(extract(year FROM d.fin - interval '11 months')::int, 12, 1)) + 1) AS d_aguinaldo,
               (d.fin - GREATEST(d.inicio, make_date(extract(year FROM d.fin - interval '6 months')::int, 7, 1)) + 1) AS d_bono,
               (d.fin - GREATEST(d.inicio, (d.inicio + (extract(year FROM age(d.fin, d.inicio))::int * interval '1 year'))::date) + 1) AS d_vacaciones
        FROM datos d
    ), montos AS (
        SELECT d.*,
               round(d.sueldo * 14 / 12 * d.laborados / 365, 2) AS indemnizacion,
               round(d.sueldo * GREATEST(d.d_aguinaldo, 0) / 365, 2) AS aguinaldo,
               round(d.sueldo * GREATEST(d.d_bono, 0) / 365, 2) AS bono14,
               round(d.sueldo / 30 * 15 * GREATEST(d.d_vacaciones, 0) / 365, 2) AS vacaciones
        FROM dias d
    )
    SELECT m.contacto, COALESCE(nombre_cliente(c.nombres, c.apellidos, NULL), c.empresa), m.nombre_puesto,
           m.inicio, m.fin, m.laborados, m.sueldo, m.indemnizacion, m.aguinaldo, m.bono14, m.vacaciones,
           m.indemnizacion + m.aguinaldo + m.bono14 + m.vacaciones
    FROM montos m JOIN contactos c ON m.contacto = c.id
$$;

-- A salesperson with sales cannot be deleted: the same error a foreign key gives (Comisiones
-- shows it as LlaveForaneaException). ventas.vendedor carries no foreign key, because a sale may
-- be saved before its salesperson is chosen.
CREATE FUNCTION vendedores_antes_de_eliminar() RETURNS trigger
LANGUAGE plpgsql AS $$
BEGIN
    IF EXISTS (SELECT 1 FROM ventas WHERE vendedor = OLD.id) THEN
        RAISE EXCEPTION 'El vendedor % tiene ventas asociadas.', OLD.id USING ERRCODE = '23503';
    END IF;
    RETURN OLD;
END
$$;
CREATE TRIGGER vendedores_antes_de_eliminar BEFORE DELETE ON vendedores
    FOR EACH ROW EXECUTE FUNCTION vendedores_antes_de_eliminar();

-- Copies a project contract as the next one (EditarContratos' "Duplicar"): the number's trailing
-- digits go up by one keeping their width ("009" gives "010"), the date moves a month (the last
-- day of a month goes to the last day of the next), the sale link is left off, and the detail and
-- printing lines are copied. An existing number fails as the unique key does (23505).
CREATE FUNCTION duplicar_contrato_proyectos(p_contrato integer) RETURNS integer
LANGUAGE plpgsql AS $$
DECLARE
    k contratos%ROWTYPE;
    digitos text;
    siguiente text;
    nuevo integer;
BEGIN
    SELECT * INTO k FROM contratos WHERE id = p_contrato;
    digitos := substring(k.numero FROM '[0-9]+$');
    IF digitos IS NULL THEN
        siguiente := k.numero || '1';
    ELSE
        siguiente := (digitos::numeric + 1)::text;
        siguiente := left(k.numero, length(k.numero) - length(digitos))
                     || lpad(siguiente, greatest(length(digitos), length(siguiente)), '0');
    END IF;
    INSERT INTO contratos (proyecto, numero, fecha_emision, descripcion, iva, monto, monto_descontado, descuento_aplicado)
    VALUES (k.proyecto, siguiente,
            CASE WHEN k.fecha_emision = (date_trunc('month', k.fecha_emision) + interval '1 month - 1 day')::date
                 THEN (date_trunc('month', k.fecha_emision) + interval '2 month - 1 day')::date
                 ELSE (k.fecha_emision + interval '1 month')::date END,
            k.descripcion, k.iva, k.monto, k.monto_descontado, false)
    RETURNING id INTO nuevo;
    INSERT INTO contratos_detalle (contrato, producto, cantidad, descripcion, monto, monto_descontado)
    SELECT nuevo, producto, cantidad, descripcion, monto, monto_descontado
    FROM contratos_detalle WHERE contrato = p_contrato ORDER BY id;
    INSERT INTO contratos_impresion (contrato, cantidad, codigo, descripcion, monto, monto_descontado)
    SELECT nuevo, cantidad, codigo, descripcion, monto, monto_descontado
    FROM contratos_impresion WHERE contrato = p_contrato ORDER BY orden, id;
    RETURN nuevo;
END
$$;
