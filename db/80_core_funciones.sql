-- Core: functions and triggers, loaded after every table exists.

-- Several lists (Usuario.lista, Producto, CuentaContable, LibroIva, TipoDocumento, ListaPrecios,
-- Vendedor and OrigenVenta) are cached in the program and reloaded only when the
-- table's n_tup_ins + n_tup_upd + n_tup_del in pg_stat_user_tables moves. PostgreSQL 15 holds a
-- backend's counts back for up to ten seconds when it flushed less than a second before, so a
-- change would not show in the list that is reloaded right after it. These triggers make the
-- backend that changed the table publish its counts as soon as its transaction ends.
CREATE FUNCTION publicar_estadisticas() RETURNS trigger LANGUAGE plpgsql AS $$
BEGIN
    PERFORM pg_stat_force_next_flush();
    RETURN NULL;
END $$;

CREATE TRIGGER usuarios_estadisticas AFTER INSERT OR UPDATE OR DELETE ON usuarios
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER productos_estadisticas AFTER INSERT OR UPDATE OR DELETE ON productos
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER cuentas_contables_estadisticas AFTER INSERT OR UPDATE OR DELETE ON cuentas_contables
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER libros_iva_estadisticas AFTER INSERT OR UPDATE OR DELETE ON libros_iva
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER tipos_documento_estadisticas AFTER INSERT OR UPDATE OR DELETE ON tipos_documento
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER listas_precios_estadisticas AFTER INSERT OR UPDATE OR DELETE ON listas_precios
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER vendedores_estadisticas AFTER INSERT OR UPDATE OR DELETE ON vendedores
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
CREATE TRIGGER origenes_ventas_estadisticas AFTER INSERT OR UPDATE OR DELETE ON origenes_ventas
    FOR EACH STATEMENT EXECUTE FUNCTION publicar_estadisticas();
