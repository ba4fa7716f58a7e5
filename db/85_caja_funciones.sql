-- Sales and cash (caja): views, functions and triggers, loaded after every table exists.

-- A sale is worth its lines less their discounts and less the goods returned; the amounts are
-- kept on the sale (monto, monto_dolares) whenever its lines or returns change.
CREATE FUNCTION actualizar_monto_venta(p_venta integer) RETURNS void LANGUAGE sql AS $$
    UPDATE ventas v SET
        monto = coalesce((SELECT sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2))
                          FROM lineas_ventas l WHERE l.venta = v.id), 0)
              - coalesce((SELECT sum(round(coalesce(d.cantidad, 0) * coalesce(d.monto, 0), 2))
                          FROM devoluciones_ventas d WHERE d.venta = v.id), 0),
        monto_dolares = coalesce((SELECT sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto_dolares, 0) - coalesce(l.descuento_dolares, 0), 2))
                                  FROM lineas_ventas l WHERE l.venta = v.id), 0)
              - coalesce((SELECT sum(round(coalesce(d.cantidad, 0) * coalesce(d.monto, 0) / nullif(v.tasa_dolares, 0), 2))
                          FROM devoluciones_ventas d WHERE d.venta = v.id), 0)
    WHERE v.id = p_venta;
$$;

CREATE FUNCTION lineas_ventas_monto() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    IF TG_OP <> 'INSERT' THEN
        PERFORM actualizar_monto_venta(OLD.venta);
    END IF;
    IF TG_OP <> 'DELETE' THEN
        PERFORM actualizar_monto_venta(NEW.venta);
    END IF;
    RETURN NULL;
END $$;
CREATE TRIGGER lineas_ventas_monto AFTER INSERT OR UPDATE OR DELETE ON lineas_ventas
    FOR EACH ROW EXECUTE FUNCTION lineas_ventas_monto();
CREATE TRIGGER devoluciones_ventas_monto AFTER INSERT OR UPDATE OR DELETE ON devoluciones_ventas
    FOR EACH ROW EXECUTE FUNCTION lineas_ventas_monto();

-- A quotation is worth its lines less their discounts (Cotizacion.actualizarMonto reads it back).
CREATE FUNCTION lineas_cotizaciones_monto() RETURNS trigger LANGUAGE plpgsql AS $$
DECLARE
    c integer := CASE WHEN TG_OP = 'DELETE' THEN OLD.cotizacion ELSE NEW.cotizacion END;
BEGIN
    UPDATE cotizaciones SET
        monto = coalesce((SELECT sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2))
                          FROM lineas_cotizaciones l WHERE l.cotizacion = c), 0),
        monto_dolares = coalesce((SELECT sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto_dolares, 0) - coalesce(l.descuento_dolares, 0), 2))
                                  FROM lineas_cotizaciones l WHERE l.cotizacion = c), 0)
    WHERE id = c;
    RETURN NULL;
END $$;
CREATE TRIGGER lineas_cotizaciones_monto AFTER INSERT OR UPDATE OR DELETE ON lineas_cotizaciones
    FOR EACH ROW EXECUTE FUNCTION lineas_cotizaciones_monto();

-- The import budget of a quotation's lines (EditarLineasCotizacionImportacion), per unit and in
-- the quotation's currency, each step rounded to cents: the line's FOB; envío on FOB; arancel on
-- CIF (FOB + envío); IVA on CIF + arancel; aduanales and COP on CIF; costo, their sum; margen on
-- costo; subtotal, costo + margen; descuento on subtotal; total, subtotal less descuento.
-- gran_total is total times cantidad; precio is the price the line carries now. The rates are
-- the quotation's presupuesto_* fractions (0.12 = 12 %).
CREATE FUNCTION importacion_cotizacion(p_cotizacion integer) RETURNS TABLE (
    id integer, grupo varchar, producto varchar, nombre varchar, fob numeric, envio numeric,
    arancel numeric, iva numeric, aduanales numeric, cop numeric, costo numeric, margen numeric,
    subtotal numeric, descuento numeric, total numeric, cantidad numeric, gran_total numeric,
    precio numeric, id_producto integer, observaciones varchar, orden integer
) LANGUAGE sql STABLE AS $$
    SELECT l.id, l.grupo, coalesce(p.codigo, ''), coalesce(nullif(l.descripcion, ''), p.nombre, ''),
           f.fob, e.envio, a.arancel, i.iva, i.aduanales, i.cop, k.costo, m.margen, s.subtotal, d.descuento,
           s.subtotal - d.descuento, coalesce(l.cantidad, 0),
           round((s.subtotal - d.descuento) * coalesce(l.cantidad, 0), 2),
           coalesce(CASE WHEN c.es_dolarizada THEN l.monto_dolares ELSE l.monto END, 0),
           coalesce(l.producto, 0), l.observaciones, l.orden
    FROM lineas_cotizaciones l JOIN cotizaciones c ON c.id = l.cotizacion
         LEFT JOIN productos p ON p.id = l.producto
         CROSS JOIN LATERAL (SELECT round(coalesce(CASE WHEN c.es_dolarizada THEN l.presupuesto_fob_dolares
                                                        ELSE l.presupuesto_fob END, 0), 2) AS fob) f
         CROSS JOIN LATERAL (SELECT round(f.fob * coalesce(c.presupuesto_envio, 0), 2) AS envio) e
         CROSS JOIN LATERAL (SELECT round((f.fob + e.envio) * coalesce(c.presupuesto_arancel, 0), 2) AS arancel) a
         CROSS JOIN LATERAL (SELECT round((f.fob + e.envio + a.arancel) * coalesce(c.presupuesto_iva, 0), 2) AS iva,
                                    round((f.fob + e.envio) * coalesce(c.presupuesto_aduanales, 0), 2) AS aduanales,
                                    round((f.fob + e.envio) * coalesce(c.presupuesto_cop, 0), 2) AS cop) i
         CROSS JOIN LATERAL (SELECT f.fob + e.envio + a.arancel + i.iva + i.aduanales + i.cop AS costo) k
         CROSS JOIN LATERAL (SELECT round(k.costo * coalesce(c.presupuesto_margen, 0), 2) AS margen) m
         CROSS JOIN LATERAL (SELECT k.costo + m.margen AS subtotal) s
         CROSS JOIN LATERAL (SELECT round(s.subtotal * coalesce(c.presupuesto_descuento, 0), 2) AS descuento) d
    WHERE l.cotizacion = p_cotizacion;
$$;

-- A consignment receipt is worth its lines (each line's monto is its total).
CREATE FUNCTION consignacion_lineas_recibos_monto() RETURNS trigger LANGUAGE plpgsql AS $$
DECLARE
    r integer := CASE WHEN TG_OP = 'DELETE' THEN OLD.recibo ELSE NEW.recibo END;
BEGIN
    UPDATE consignacion_recibos SET monto = coalesce((SELECT sum(l.monto) FROM consignacion_lineas_recibos l WHERE l.recibo = r), 0)
    WHERE id = r;
    RETURN NULL;
END $$;
CREATE TRIGGER consignacion_lineas_recibos_monto AFTER INSERT OR UPDATE OR DELETE ON consignacion_lineas_recibos
    FOR EACH ROW EXECUTE FUNCTION consignacion_lineas_recibos_monto();

-- Totals of one sale (TotalVenta): its lines, its print detail and its advances, in quetzales
-- and in dollars. detalle_total is what the sale is worth (lines less discounts and returns).
CREATE FUNCTION totales_venta(p_venta integer) RETURNS TABLE (
    detalle_lineas integer, detalle_subtotal numeric, detalle_descuento numeric, detalle_total numeric,
    detalle_subtotal_dolares numeric, detalle_descuento_dolares numeric, detalle_total_dolares numeric,
    impresion_lineas integer, impresion_subtotal numeric, impresion_descuento numeric, impresion_total numeric,
    impresion_subtotal_dolares numeric, impresion_descuento_dolares numeric, impresion_total_dolares numeric,
    anticipos_lineas integer, anticipos_total numeric, anticipos_total_dolares numeric
) LANGUAGE sql STABLE AS $$
    WITH v AS (SELECT id, coalesce(nullif(tasa_dolares, 0), 1) AS tasa FROM ventas WHERE id = p_venta),
    d AS (SELECT count(*)::int AS n,
                 coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto, 0), 2)), 0) AS sub,
                 coalesce(sum(coalesce(descuento, 0)), 0) AS des,
                 coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto_dolares, 0), 2)), 0) AS sub_d,
                 coalesce(sum(coalesce(descuento_dolares, 0)), 0) AS des_d
          FROM lineas_ventas WHERE venta = p_venta),
    dv AS (SELECT coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto, 0), 2)), 0) AS total
           FROM devoluciones_ventas WHERE venta = p_venta),
    i AS (SELECT count(*)::int AS n,
                 coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto, 0), 2)), 0) AS sub,
                 coalesce(sum(coalesce(descuento, 0)), 0) AS des,
                 coalesce(sum(round(coalesce(cantidad, 0) * coalesce(monto_dolares, 0), 2)), 0) AS sub_d,
                 coalesce(sum(coalesce(descuento_dolares, 0)), 0) AS des_d
          FROM lineas_ventas_impresion WHERE venta = p_venta),
    a AS (SELECT count(*)::int AS n, coalesce(sum(coalesce(monto, 0)), 0) AS total
          FROM recibos_caja WHERE venta = p_venta AND es_anticipo)
    SELECT d.n, d.sub, d.des, d.sub - d.des - dv.total,
           d.sub_d, d.des_d, d.sub_d - d.des_d - round(dv.total / v.tasa, 2),
           i.n, i.sub, i.des, i.sub - i.des, i.sub_d, i.des_d, i.sub_d - i.des_d,
           a.n, a.total, round(a.total / v.tasa, 2)
    FROM v, d, dv, i, a;
$$;

-- New print-detail lines go last: orden is the next number of the sale.
CREATE FUNCTION lineas_ventas_impresion_orden() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    IF NEW.orden IS NULL THEN
        NEW.orden := coalesce((SELECT max(orden) FROM lineas_ventas_impresion WHERE venta = NEW.venta), 0) + 1;
    END IF;
    RETURN NEW;
END $$;
CREATE TRIGGER lineas_ventas_impresion_orden BEFORE INSERT ON lineas_ventas_impresion
    FOR EACH ROW EXECUTE FUNCTION lineas_ventas_impresion_orden();

-- Moves a print-detail line one place up (p_subir) or down within its sale, swapping orden
-- with its neighbour; the first line doesn't move up nor the last one down.
CREATE FUNCTION cambiar_orden_linea_venta_impresion(p_linea integer, p_subir boolean) RETURNS boolean
LANGUAGE plpgsql AS $$
DECLARE
    l lineas_ventas_impresion;
    otra lineas_ventas_impresion;
BEGIN
    SELECT * INTO l FROM lineas_ventas_impresion WHERE id = p_linea;
    IF NOT FOUND THEN
        RETURN false;
    END IF;
    IF p_subir THEN
        SELECT * INTO otra FROM lineas_ventas_impresion
        WHERE venta = l.venta AND (orden, id) < (l.orden, l.id) ORDER BY orden DESC, id DESC LIMIT 1;
    ELSE
        SELECT * INTO otra FROM lineas_ventas_impresion
        WHERE venta = l.venta AND (orden, id) > (l.orden, l.id) ORDER BY orden, id LIMIT 1;
    END IF;
    IF NOT FOUND THEN
        RETURN false;
    END IF;
    IF otra.orden = l.orden THEN
        -- equal numbers (lines copied in) are told apart before swapping
        UPDATE lineas_ventas_impresion SET orden = orden + 1
        WHERE venta = l.venta AND (orden > l.orden OR (orden = l.orden AND id > least(l.id, otra.id)));
        SELECT * INTO l FROM lineas_ventas_impresion WHERE id = l.id;
        SELECT * INTO otra FROM lineas_ventas_impresion WHERE id = otra.id;
    END IF;
    UPDATE lineas_ventas_impresion SET orden = otra.orden WHERE id = l.id;
    UPDATE lineas_ventas_impresion SET orden = l.orden WHERE id = otra.id;
    RETURN true;
END $$;

-- The receivables of each sale that is not voided: the sale's amount, and against it (negative)
-- what was paid at the desk, the cash receipts that pay it, the advances applied to it and its
-- credit notes. The sum for a sale is what remains to be paid.
CREATE VIEW cuentas_por_cobrar AS
SELECT v.id AS venta, v.cliente, v.fecha_emision AS fecha, 'Venta'::text AS tipo, v.id AS documento,
       coalesce(v.monto, 0) AS total, coalesce(v.monto_dolares, 0) AS total_dolares
FROM   ventas v
WHERE  NOT coalesce(v.anulado, false)
UNION ALL
SELECT v.id, v.cliente, v.fecha_emision, 'Pago', v.id,
       -(coalesce(v.pago_efectivo, 0) + coalesce(v.pago_tarjeta, 0) + coalesce(v.pago_cheque, 0)
         + round(coalesce(v.pago_dolares, 0) * coalesce(nullif(v.tasa_dolares, 0), 1), 2)),
       -(round((coalesce(v.pago_efectivo, 0) + coalesce(v.pago_tarjeta, 0) + coalesce(v.pago_cheque, 0))
               / coalesce(nullif(v.tasa_dolares, 0), 1), 2) + coalesce(v.pago_dolares, 0))
FROM   ventas v
WHERE  NOT coalesce(v.anulado, false)
  AND  coalesce(v.pago_efectivo, 0) + coalesce(v.pago_tarjeta, 0) + coalesce(v.pago_cheque, 0) + coalesce(v.pago_dolares, 0) <> 0
UNION ALL
SELECT l.venta, r.cliente, r.emision, 'Recibo', r.id,
       -l.monto, -round(l.monto / coalesce(nullif(v.tasa_dolares, 0), 1), 2)
FROM   lineas_recibos_caja l JOIN recibos_caja r ON r.id = l.recibo_caja JOIN ventas v ON v.id = l.venta
WHERE  NOT coalesce(v.anulado, false)
UNION ALL
SELECT r.venta, r.cliente, r.emision, 'Anticipo', r.id,
       -coalesce(r.monto, 0), -round(coalesce(r.monto, 0) / coalesce(nullif(v.tasa_dolares, 0), 1), 2)
FROM   recibos_caja r JOIN ventas v ON v.id = r.venta
WHERE  r.es_anticipo AND NOT coalesce(v.anulado, false)
UNION ALL
SELECT l.venta, n.cliente, n.fecha_emision, 'Nota de crédito', n.id,
       -coalesce(l.monto, 0), -round(coalesce(l.monto, 0) / coalesce(nullif(v.tasa_dolares, 0), 1), 2)
FROM   lineas_notas_ventas l JOIN notas_ventas n ON n.id = l.nota_venta JOIN ventas v ON v.id = l.venta
WHERE  NOT coalesce(n.anulado, false) AND NOT coalesce(v.anulado, false);

-- The cash count of a day (corte_caja): every document of the day with what it brought in by
-- payment method, and the cashier (cajero) who issued it. Voided sales count nothing.
CREATE FUNCTION corte_caja(p_fecha date) RETURNS TABLE (
    cajero varchar, tipo text, id integer, numero text, nombre text, total numeric,
    efectivo numeric, tarjeta numeric, cheques numeric, dolares numeric, anulado boolean
) LANGUAGE sql STABLE AS $$
    SELECT v.usuario, 'Venta', v.id, coalesce(v.serie || '-', '') || coalesce(v.numero, ''), v.nombre::text,
           coalesce(v.monto, 0),
           CASE WHEN v.anulado THEN 0 ELSE coalesce(v.pago_efectivo, 0) END,
           CASE WHEN v.anulado THEN 0 ELSE coalesce(v.pago_tarjeta, 0) END,
           CASE WHEN v.anulado THEN 0 ELSE coalesce(v.pago_cheque, 0) END,
           CASE WHEN v.anulado THEN 0 ELSE coalesce(v.pago_dolares, 0) END,
           coalesce(v.anulado, false)
    FROM ventas v WHERE v.fecha_emision = p_fecha
    UNION ALL
    SELECT r.usuario, 'Recibo', r.id, r.numero::text,
           coalesce(nullif(trim(coalesce(c.nombres, '') || ' ' || coalesce(c.apellidos, '')), ''), c.empresa)::text,
           coalesce(r.monto, 0), coalesce(r.pago_efectivo, 0), coalesce(r.pago_tarjeta, 0),
           coalesce(r.pago_cheque, 0), coalesce(r.pago_dolares, 0), false
    FROM recibos_caja r LEFT JOIN contactos c ON c.id = r.cliente WHERE r.emision = p_fecha
    UNION ALL
    SELECT i.usuario, 'Ingreso', i.id, i.numero::text, i.descripcion::text, i.monto, i.monto, 0, 0, 0, false
    FROM ingresos_caja i WHERE i.fecha = p_fecha
    UNION ALL
    SELECT s.usuario, 'Salida', s.id, s.numero::text, s.descripcion::text, s.monto, -s.monto, 0, 0, 0, false
    FROM salidas_caja s WHERE s.fecha = p_fecha
    ORDER BY 1, 2, 4;
$$;

-- Unit cost of a product at its last purchase up to a date, without VAT (0 without purchases);
-- the sales reports cost with it when parametros.costeo_ultima_compra is set.
CREATE FUNCTION costo_ultima_compra(p_producto integer, p_fecha date) RETURNS numeric
LANGUAGE sql STABLE AS $$
    SELECT coalesce((SELECT l.monto / (1 + coalesce(c.iva, 0)) / l.cantidad
                     FROM lineas_compras l JOIN compras c ON c.id = l.compra
                     WHERE l.producto = p_producto AND c.es_compra AND NOT coalesce(c.anulado, false)
                       AND c.fecha_emision <= p_fecha AND l.cantidad <> 0
                     ORDER BY c.fecha_emision DESC, c.id DESC LIMIT 1), 0);
$$;

-- Sales documents that carry no search stamp (report "Documentos sin sellos").
CREATE VIEW motor.documentos_sin_sellos AS
SELECT v.id, v.tipo_documento, v.fecha_emision AS fecha, coalesce(v.serie || '-', '') || coalesce(v.numero, '') AS numero,
       v.nit, v.nombre, v.monto AS total
FROM   ventas v
WHERE  NOT coalesce(v.anulado, false)
  AND  NOT EXISTS (SELECT 1 FROM motor.sellos_documentos sd WHERE sd.documento = v.id AND sd.tipo_doc = v.tipo_documento);

-- The card provider of a sale that is not paid by card: the first of the list, which the sale
-- and receipt editors select when nothing is paid by card (Venta starts with proveedor_tarjeta '').
INSERT INTO proveedores_tarjeta (id, comision) VALUES ('', 0);

-- The shipped layouts of the sales series (EditarSerieVenta "Bajar Original"): pre-printed
-- invoices, receipts and credit notes with their detail, and the electronic ones.
INSERT INTO formatos (tipodoc, nombre, formato_original, formato_detalle_original) VALUES
('facturas_venta', 'Facturas de venta', '<Report Name="facturas_venta"/>', '<Report Name="facturas_venta_detalle"/>'),
('facturas_fel', 'Facturas electrónicas', '<Report Name="facturas_fel"/>', NULL),
('recibos_venta', 'Recibos de venta', '<Report Name="recibos_venta"/>', '<Report Name="recibos_venta_detalle"/>'),
('notas_venta', 'Notas de crédito de venta', '<Report Name="notas_venta"/>', '<Report Name="notas_venta_detalle"/>'),
('notas_fel', 'Notas de crédito electrónicas', '<Report Name="notas_fel"/>', NULL);
