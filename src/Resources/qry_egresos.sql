-- The expense categories users keep (Egresos); -1 and 0 are fixed.
SELECT id, nombre FROM egresos WHERE id > 0 ORDER BY nombre
