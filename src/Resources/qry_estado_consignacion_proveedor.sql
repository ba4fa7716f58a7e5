-- Consignment goods received from each supplier between two dates, what is left and what was sold.
SELECT * FROM (
    SELECT recibidos.contacto, trim(COALESCE(c.nombres, '') || ' ' || COALESCE(c.apellidos, '')) AS proveedor, p.codigo, p.nombre, p.categoria,
           SUM(recibidos.cantidad) AS recibido,
           COALESCE((SELECT SUM(e.cantidad) FROM existencias_bodega e WHERE e.producto = p.id AND e.fecha <= {1}), 0) AS existencia
    FROM (SELECT r.contacto, l.producto, l.cantidad FROM consignacion_lineas_recibos l JOIN consignacion_recibos r ON r.id = l.recibo
          WHERE r.fecha_emision >= {0} AND r.fecha_emision <= {1}) recibidos
         JOIN productos p ON p.id = recibidos.producto LEFT JOIN contactos c ON c.id = recibidos.contacto
    WHERE TRUE {2}
    GROUP BY recibidos.contacto, c.nombres, c.apellidos, p.id, p.codigo, p.nombre, p.categoria
) x
ORDER BY x.proveedor, x.codigo
