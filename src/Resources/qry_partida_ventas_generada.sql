-- The revenue a sale credits, by account (column 0) and amount without VAT (column 1): each
-- line goes to its product's account, else its category's, else the general sales account.
SELECT coalesce(ap.cuenta_contable, ac.cuenta_contable, ag.ventas) AS cuenta,
       sum(round(coalesce(l.cantidad, 0) * coalesce(l.monto, 0) - coalesce(l.descuento, 0), 2)
           / CASE WHEN coalesce(td.lleva_iva, false) AND coalesce(v.libro_iva, 0) <> 8 THEN 1 + coalesce(v.iva, 0) ELSE 1 END) AS monto
FROM   lineas_ventas l
       JOIN ventas v ON v.id = l.venta
       LEFT JOIN tipos_documento td ON td.id = v.tipo_documento
       LEFT JOIN productos p ON p.id = l.producto
       LEFT JOIN asociaciones_productos ap ON ap.producto = l.producto
       LEFT JOIN asociaciones_categorias ac ON ac.categoria = p.categoria
       CROSS JOIN (SELECT ventas FROM asociaciones_generales WHERE id = 1) ag
WHERE  l.venta = {0}
GROUP BY 1
HAVING coalesce(ap.cuenta_contable, ac.cuenta_contable, ag.ventas) IS NOT NULL
