-- The landed cost of a quotation's import budget (@cotizacion): each line's costo times its
-- quantity.
SELECT coalesce(sum(round(costo * cantidad, 2)), 0) FROM importacion_cotizacion(@cotizacion)
