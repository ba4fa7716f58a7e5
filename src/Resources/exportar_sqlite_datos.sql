SELECT COALESCE(string_agg('INSERT INTO ' || quote_ident('{1}') || ' (' || columnas || ') VALUES (' || valores || ');', ' '), '')
FROM (SELECT (SELECT string_agg(quote_ident(key), ', ') FROM json_each(row_to_json(t))) AS columnas,
             (SELECT string_agg(CASE json_typeof(value) WHEN 'null' THEN 'NULL'
                                                        WHEN 'boolean' THEN CASE WHEN value::text = 'true' THEN '1' ELSE '0' END
                                                        WHEN 'number' THEN value::text
                                                        WHEN 'string' THEN quote_literal(value #>> '{{}}')
                                                        ELSE quote_literal(value::text) END, ', ') FROM json_each(row_to_json(t))) AS valores
      FROM {0}.{1} t WHERE {2} IN {3}) filas
