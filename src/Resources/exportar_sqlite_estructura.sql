SELECT 'CREATE TABLE ' || quote_ident('{1}') || ' (' || string_agg(quote_ident(column_name) || ' ' ||
       CASE WHEN data_type IN ('integer', 'bigint', 'smallint') THEN 'INTEGER'
            WHEN data_type IN ('numeric', 'real', 'double precision') THEN 'NUMERIC'
            WHEN data_type = 'boolean' THEN 'BOOLEAN'
            ELSE 'TEXT' END, ', ' ORDER BY ordinal_position) || ');'
FROM information_schema.columns WHERE table_schema = '{0}' AND table_name = '{1}'
