-- The landed cost of a quotation's import budget (@p0): each line's costo times its
-- quantity.
SELECT coalesce(sum(round(costo * cantidad, 2)), 0) FROM importacion_cotizacion(@p0)
