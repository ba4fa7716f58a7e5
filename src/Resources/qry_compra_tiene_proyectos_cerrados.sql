-- Whether expense {0} is split into a project that is closed (has fecha_fin).
SELECT EXISTS (SELECT 1 FROM lineas_gastos l JOIN proyectos p ON p.id = l.proyecto
               WHERE l.compra = {0} AND p.fecha_fin IS NOT NULL)
