-- The print layouts by document kind; tiene_detalle is NULL for kinds without a detail layout.
SELECT f.tipodoc, f.nombre, coalesce(f.formato, f.formato_original, '') <> '' AS tiene_formato,
       CASE WHEN f.formato_detalle_original IS NULL AND f.formato_detalle IS NULL THEN NULL
            ELSE coalesce(f.formato_detalle, f.formato_detalle_original, '') <> '' END AS tiene_detalle
FROM   formatos f
ORDER BY f.nombre
