SELECT id,
       (ARRAY['Enero', 'Febrero', 'Marzo', 'Abril', 'Mayo', 'Junio', 'Julio', 'Agosto', 'Septiembre', 'Octubre', 'Noviembre', 'Diciembre'])[mes] AS mes,
       annio
FROM meses_abiertos
ORDER BY annio DESC, meses_abiertos.mes DESC
