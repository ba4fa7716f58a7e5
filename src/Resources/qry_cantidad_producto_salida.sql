SELECT SUM(cantidad) FROM lineas_salida_bodega WHERE producto = {0} AND salida_bodega = {1}
