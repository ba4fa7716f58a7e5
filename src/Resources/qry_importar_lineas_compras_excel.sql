-- Adds the lines staged in tlineas to purchase {0}, in the warehouse the row names (by id or
-- name) or else warehouse {1}, in the product's base unit, after the purchase's last line.
INSERT INTO lineas_compras (compra, producto, bodega, cantidad, unidades_conversion, cantidad_conversion,
                            monto, monto_anterior, precio, porcentaje_descontado, monto_descontado, orden)
SELECT {0}, p.id, COALESCE(b.id, {1}), t.cantidad, u.id, t.cantidad * COALESCE(u.cantidad, 1),
       t.subtotal, t.subtotal, t.subtotal, 0, 0,
       COALESCE((SELECT MAX(orden) FROM lineas_compras WHERE compra = {0}), 0) + row_number() OVER (ORDER BY t.fila)
FROM tlineas t
     JOIN productos p ON p.codigo = t.codigo
     LEFT JOIN bodegas b ON b.id::text = trim(t.bodega) OR upper(b.nombre) = upper(trim(t.bodega))
     LEFT JOIN LATERAL (SELECT id, cantidad FROM conversiones_producto WHERE producto = p.id
                        ORDER BY cantidad = 1 DESC, id LIMIT 1) u ON true
ORDER BY t.fila
