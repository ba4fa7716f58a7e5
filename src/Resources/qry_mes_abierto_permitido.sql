SELECT EXISTS (SELECT 1 FROM meses_abiertos WHERE mes = {0} AND annio = {1})
