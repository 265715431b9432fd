-- Stand-in for the Oracle server's data dictionary, on PostgreSQL: the USER_* views and NVL that
-- Cl1's SQL reads, each limited to the objects that the logged-in user owns. Not Oracle.
-- Loaded by stubs/postgres.sh.
CREATE OR REPLACE FUNCTION NVL(anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';

CREATE OR REPLACE VIEW USER_TABLES AS
SELECT c.relname::text AS TABLE_NAME
  FROM pg_class c
 WHERE c.relkind IN ('r', 'p') AND pg_get_userbyid(c.relowner) = current_user;

CREATE OR REPLACE VIEW USER_TAB_COLUMNS AS
SELECT c.relname::text AS TABLE_NAME, a.attname::text AS COLUMN_NAME, a.attnum::int AS COLUMN_ID
  FROM pg_class c
  JOIN pg_attribute a ON a.attrelid = c.oid AND a.attnum > 0 AND NOT a.attisdropped
 WHERE c.relkind IN ('r', 'p') AND pg_get_userbyid(c.relowner) = current_user;

CREATE OR REPLACE VIEW USER_INDEXES AS
SELECT ic.relname::text AS INDEX_NAME, tc.relname::text AS TABLE_NAME, upper(am.amname::text) AS INDEX_TYPE,
       CASE WHEN i.indisunique THEN 'UNIQUE' ELSE 'NONUNIQUE' END AS UNIQUENESS,
       coalesce(ts.spcname, dts.spcname)::text AS TABLESPACE_NAME
  FROM pg_index i
  JOIN pg_class ic ON ic.oid = i.indexrelid
  JOIN pg_class tc ON tc.oid = i.indrelid
  JOIN pg_am am ON am.oid = ic.relam
  LEFT JOIN pg_tablespace ts ON ts.oid = ic.reltablespace
  JOIN pg_database d ON d.datname = current_database()
  JOIN pg_tablespace dts ON dts.oid = d.dattablespace
 WHERE tc.relkind IN ('r', 'p') AND pg_get_userbyid(ic.relowner) = current_user;

-- In index-name, column-position order: SQL(11) reads it with no ORDER BY.
CREATE OR REPLACE VIEW USER_IND_COLUMNS AS
SELECT ic.relname::text AS INDEX_NAME, tc.relname::text AS TABLE_NAME, a.attname::text AS COLUMN_NAME,
       k.n::int AS COLUMN_POSITION
  FROM pg_index i
  JOIN pg_class ic ON ic.oid = i.indexrelid
  JOIN pg_class tc ON tc.oid = i.indrelid
  CROSS JOIN LATERAL unnest(i.indkey::int2[]) WITH ORDINALITY AS k(attnum, n)
  JOIN pg_attribute a ON a.attrelid = i.indrelid AND a.attnum = k.attnum
 WHERE tc.relkind IN ('r', 'p') AND pg_get_userbyid(ic.relowner) = current_user
 ORDER BY 1, 4;

CREATE OR REPLACE VIEW USER_CONSTRAINTS AS
SELECT c.conname::text AS CONSTRAINT_NAME,
       CASE c.contype WHEN 'f' THEN 'R' ELSE upper(c.contype::text) END AS CONSTRAINT_TYPE,
       tc.relname::text AS TABLE_NAME, r.conname::text AS R_CONSTRAINT_NAME
  FROM pg_constraint c
  JOIN pg_class tc ON tc.oid = c.conrelid
  LEFT JOIN pg_constraint r ON c.contype = 'f' AND r.conindid = c.conindid AND r.contype IN ('p', 'u')
 WHERE pg_get_userbyid(tc.relowner) = current_user;

CREATE OR REPLACE VIEW USER_SEGMENTS AS
SELECT c.relname::text AS SEGMENT_NAME,
       CASE c.relkind WHEN 'i' THEN 'INDEX' ELSE 'TABLE' END AS SEGMENT_TYPE,
       pg_relation_size(c.oid) AS BYTES
  FROM pg_class c
 WHERE c.relkind IN ('r', 'i') AND c.relnamespace <> 'pg_toast'::regnamespace
   AND pg_get_userbyid(c.relowner) = current_user;

GRANT SELECT ON USER_TABLES, USER_TAB_COLUMNS, USER_INDEXES, USER_IND_COLUMNS, USER_CONSTRAINTS,
    USER_SEGMENTS TO PUBLIC;
