SELECT precio_dolares_actual FROM precios_productos WHERE tipo = 'Producto' AND id_item = ({0})::text AND id_lista = {1}
