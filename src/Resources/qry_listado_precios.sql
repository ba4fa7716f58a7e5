-- Price list report: the prices of a list for the products of the chosen categories.
SELECT * FROM (
    SELECT pp.codigo, pp.nombre, pp.categoria, pp.precio_producto, pp.precio_actual, pp.descuento,
           pp.precio_dolares_actual, pp.aplicado_en
    FROM precios_productos pp
    WHERE pp.tipo = 'Producto' AND pp.id_lista = ({0})::integer
) x
WHERE TRUE {1}
ORDER BY categoria, codigo
