-- Every series (Series and SeriesVentas): filtro_tipo is the stored kind and tipo the kind as
-- shown; tiene_formato and tiene_detalle tell whether a layout was uploaded.
SELECT s.id,
       s.tipo || CASE WHEN s.cambiaria THEN ' Cambiaria' WHEN s.donacion THEN ' Donación' ELSE '' END
              || CASE WHEN s.es_electronica THEN ' DTE' ELSE '' END AS tipo,
       s.serie, s.establecimiento, s.direccion_fiscal, coalesce(s.inactiva, false) AS inactiva, s.tipo AS filtro_tipo,
       coalesce(s.cambiaria, false) AS cambiaria, coalesce(s.donacion, false) AS donacion, s.lineas,
       coalesce(s.formato, '') <> '' AS tiene_formato, coalesce(s.formato_detalle, '') <> '' AS tiene_detalle,
       coalesce(s.imprimir_ticket, false) AS imprimir_ticket, coalesce(s.es_electronica, false) AS es_electronica
FROM   series s
WHERE  s.id > 0
ORDER BY s.tipo, s.serie
