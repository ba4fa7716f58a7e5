-- The account debited last for an expense of NIT {0}, leaving out the IVA and exempt accounts.
SELECT l.cuenta_contable
FROM lineas_partidas_compras l
     JOIN compras c ON c.id = l.padre
     LEFT JOIN asociaciones_generales ag ON ag.id = 1
WHERE c.nit = {0} AND NOT c.es_compra AND l.debe > 0
  AND l.cuenta_contable IS DISTINCT FROM ag.iva_cobrar AND l.cuenta_contable IS DISTINCT FROM ag.exento
ORDER BY c.fecha_emision DESC, l.id DESC
LIMIT 1
