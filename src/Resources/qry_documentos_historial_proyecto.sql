SELECT DISTINCT tipo
FROM historial_proyecto(@p0, @p1::date, @p2::date, @p3)
ORDER BY tipo
