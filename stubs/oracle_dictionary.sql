-- The stand-in's Oracle data dictionary over PostgreSQL's catalogs: schema sys holds views named
-- as Oracle names them (DUAL, USER_/ALL_/DBA_*, V$*), computed from the database's real state,
-- the PL/SQL unit store and Oracle's functions; schemas dbms_metadata and dbms_xplan.
-- start-db.sh loads it as the superuser on every start: every statement here can run again.
SET client_min_messages = warning;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE SCHEMA IF NOT EXISTS dbms_metadata;
CREATE SCHEMA IF NOT EXISTS dbms_xplan;
GRANT USAGE ON SCHEMA sys, dbms_metadata, dbms_xplan TO PUBLIC;
CREATE EXTENSION IF NOT EXISTS pg_freespacemap SCHEMA sys;
DO $$BEGIN
  IF current_setting('shared_preload_libraries') ~ 'pg_stat_statements' THEN
    CREATE EXTENSION IF NOT EXISTS pg_stat_statements SCHEMA sys;
  END IF;
END$$;
-- Views are rebuilt each load (CREATE OR REPLACE VIEW cannot change columns).
DO $$DECLARE v text;
BEGIN
  SELECT string_agg(c.oid::regclass::text, ',') INTO v FROM pg_class c
   WHERE c.relnamespace = 'sys'::regnamespace AND c.relkind = 'v'
     AND NOT EXISTS (SELECT FROM pg_depend d WHERE d.objid = c.oid AND d.deptype = 'e');
  IF v IS NOT NULL THEN EXECUTE 'DROP VIEW IF EXISTS ' || v || ' CASCADE'; END IF;
END$$;

-- PL/SQL units are kept, not run (the client stores each CREATE TRIGGER/PROCEDURE/... here).
CREATE TABLE IF NOT EXISTS sys.plsql_units (
  owner varchar NOT NULL DEFAULT upper(current_user), name varchar NOT NULL,
  type varchar NOT NULL CHECK (type IN ('TRIGGER','PROCEDURE','FUNCTION','PACKAGE','PACKAGE BODY')),
  source text NOT NULL, created timestamp(0) NOT NULL DEFAULT localtimestamp,
  last_ddl_time timestamp(0) NOT NULL DEFAULT localtimestamp, PRIMARY KEY (owner, name, type));
-- Synonyms and database links are kept, not resolved (the client stores each CREATE SYNONYM / DATABASE LINK here).
CREATE TABLE IF NOT EXISTS sys.synonyms (owner varchar NOT NULL, synonym_name varchar NOT NULL, table_owner varchar NOT NULL,
  table_name varchar NOT NULL, db_link varchar, created timestamp(0) NOT NULL DEFAULT localtimestamp, PRIMARY KEY (owner, synonym_name));
CREATE TABLE IF NOT EXISTS sys.db_links (owner varchar NOT NULL, db_link varchar NOT NULL, username varchar, host varchar,
  created timestamp(0) NOT NULL DEFAULT localtimestamp, PRIMARY KEY (owner, db_link));
-- ALTER INDEX x [NO]MONITORING USAGE (client: SELECT sys.monitoring_usage('x', true|false)).
CREATE TABLE IF NOT EXISTS sys.index_monitoring (idx oid PRIMARY KEY,
  start_monitoring timestamp(0) NOT NULL, end_monitoring timestamp(0), base bigint NOT NULL, used boolean);
-- Most sessions seen at once since the server started, sampled as V$LICENSE is read (SESSIONS_HIGHWATER).
CREATE TABLE IF NOT EXISTS sys.session_hw (started timestamptz PRIMARY KEY, hw bigint NOT NULL);

-- Helpers: Oracle-cased name (PostgreSQL folds unquoted names to lower case), user schema test,
-- tablespace name, commit time of a catalog row, identifier as written in PL/SQL source,
-- PostgreSQL expression text as Oracle writes it, Oracle command type of a statement.
CREATE OR REPLACE FUNCTION sys._n(text) RETURNS text LANGUAGE sql IMMUTABLE
  AS 'SELECT CASE WHEN $1 = lower($1) THEN upper($1) ELSE $1 END';
CREATE OR REPLACE FUNCTION sys._us(name) RETURNS boolean LANGUAGE sql IMMUTABLE
  AS $$SELECT $1 !~ '^(pg_|information_schema$|sys$|dbms_metadata$|dbms_xplan$)'$$;
CREATE OR REPLACE FUNCTION sys._ts(oid) RETURNS text LANGUAGE sql STABLE
  AS $$SELECT sys._n(spcname) FROM pg_tablespace WHERE oid = coalesce(nullif($1, 0),
        (SELECT dattablespace FROM pg_database WHERE datname = current_database()))$$;
CREATE OR REPLACE FUNCTION sys._ct(xid) RETURNS timestamp LANGUAGE sql STABLE
  AS $$SELECT CASE WHEN current_setting('track_commit_timestamp')::bool
        THEN pg_xact_commit_timestamp($1)::timestamp(0) END$$;
CREATE OR REPLACE FUNCTION sys._id(text) RETURNS text LANGUAGE sql IMMUTABLE
  AS $$SELECT CASE WHEN $1 LIKE '"%' THEN btrim($1, '"') ELSE upper($1) END$$;
CREATE OR REPLACE FUNCTION sys._ox(text) RETURNS text LANGUAGE sql IMMUTABLE
  AS $$SELECT regexp_replace(regexp_replace($1, '::(character varying|double precision|bit varying|'
        'time(stamp)?(\(\d\))? with(out)? time zone|[a-z_]+(\(\d+(,\d+)?\))?)(\[\])?', '', 'g'),
        '^\(?(LOCALTIMESTAMP|CURRENT_TIMESTAMP|now\(\)|statement_timestamp\(\))(\(\d\))?\)?$', 'SYSDATE', 'i')$$;
CREATE OR REPLACE FUNCTION sys._cmd(text) RETURNS numeric LANGUAGE sql IMMUTABLE
  AS $$SELECT coalesce((ARRAY[2,3,3,6,7,189,44,45,1,12,15])[array_position(
        '{INSERT,SELECT,WITH,UPDATE,DELETE,MERGE,COMMIT,ROLLBACK,CREATE,DROP,ALTER}'::text[],
        upper(substring($1 from '^(?:\s|--[^\n]*\n)*(\w+)')))], 0)$$;

-- Figures only a privileged role may read, for every user as Oracle's V$ views are.
CREATE OR REPLACE FUNCTION sys._act() RETURNS SETOF pg_stat_activity LANGUAGE sql STABLE SECURITY DEFINER
  AS 'SELECT * FROM pg_stat_activity';
CREATE OR REPLACE FUNCTION sys._settings() RETURNS SETOF pg_settings LANGUAGE sql STABLE SECURITY DEFINER
  AS 'SELECT * FROM pg_settings';
CREATE OR REPLACE FUNCTION sys._filesettings() RETURNS SETOF pg_file_settings LANGUAGE sql STABLE SECURITY DEFINER
  AS 'SELECT * FROM pg_file_settings';
CREATE OR REPLACE FUNCTION sys._shmem() RETURNS SETOF pg_shmem_allocations LANGUAGE sql STABLE SECURITY DEFINER
  AS 'SELECT * FROM pg_shmem_allocations';
CREATE OR REPLACE FUNCTION sys._wal() RETURNS TABLE(name text, size bigint, modification timestamptz, archived boolean)
  LANGUAGE sql STABLE SECURITY DEFINER
  AS $$SELECT w.name, w.size, w.modification, EXISTS (SELECT FROM pg_ls_archive_statusdir() s
        WHERE s.name = w.name || '.done') FROM pg_ls_waldir() w WHERE w.name ~ '^[0-9A-F]{24}$'$$;
CREATE OR REPLACE FUNCTION sys._free() RETURNS TABLE(rel oid, bytes numeric) LANGUAGE sql STABLE SECURITY DEFINER
  AS $$SELECT c.oid, (SELECT sum(avail) FROM sys.pg_freespace(c.oid::regclass)) FROM pg_class c
        WHERE c.relkind IN ('r','m','t','i') AND c.relpersistence <> 't'$$;
CREATE OR REPLACE FUNCTION sys._host() RETURNS text LANGUAGE plpgsql STABLE SECURITY DEFINER AS $$
BEGIN RETURN btrim(pg_read_file('/etc/hostname'), E' \n');
EXCEPTION WHEN OTHERS THEN RETURN host(inet_server_addr()); END$$;
CREATE OR REPLACE FUNCTION sys._hw(bigint) RETURNS bigint LANGUAGE sql SECURITY DEFINER AS $$
  INSERT INTO sys.session_hw VALUES (pg_postmaster_start_time(), $1) ON CONFLICT (started)
  DO UPDATE SET hw = greatest(session_hw.hw, excluded.hw) RETURNING hw$$;
-- Statements of this database: pg_stat_statements when it is loaded, and those running now.
CREATE OR REPLACE FUNCTION sys._sqlarea() RETURNS TABLE(sql_id text, q text, usr oid, execs numeric,
  reads numeric, gets numeric, nrows numeric, ela numeric, loaded timestamptz)
LANGUAGE plpgsql STABLE SECURITY DEFINER AS $$
DECLARE p boolean := current_setting('shared_preload_libraries') ~ 'pg_stat_statements'
                     AND to_regclass('sys.pg_stat_statements') IS NOT NULL; e bigint[];
BEGIN
  IF p THEN
    RETURN QUERY SELECT s.queryid::text, s.query, s.userid, s.calls::numeric,
      (s.shared_blks_read + s.local_blks_read + s.temp_blks_read)::numeric,
      (s.shared_blks_hit + s.shared_blks_read + s.local_blks_hit + s.local_blks_read)::numeric,
      s.rows::numeric, (s.total_exec_time * 1000)::numeric, i.stats_reset
      FROM sys.pg_stat_statements s, sys.pg_stat_statements_info i
     WHERE s.dbid = (SELECT oid FROM pg_database WHERE datname = current_database());
    e := ARRAY(SELECT queryid FROM sys.pg_stat_statements);
  END IF;
  RETURN QUERY SELECT DISTINCT ON (1) coalesce(a.query_id::text, md5(a.query)), a.query, a.usesysid, 1::numeric,
      0::numeric, 0::numeric, 0::numeric, (extract(epoch FROM now() - a.query_start) * 1e6)::numeric, a.query_start
    FROM pg_stat_activity a WHERE a.datname = current_database() AND a.query <> '' AND a.state = 'active'
     AND (a.query_id IS NULL OR a.query_id <> ALL (coalesce(e, '{}')));
END$$;
CREATE OR REPLACE FUNCTION sys.monitoring_usage(index_name text, monitoring boolean) RETURNS void
LANGUAGE plpgsql SECURITY DEFINER AS $$
DECLARE p text[] := parse_ident(index_name); i oid;
BEGIN
  SELECT c.oid INTO i FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
   WHERE c.relkind = 'i' AND c.relname = p[cardinality(p)] AND pg_has_role(session_user, c.relowner, 'USAGE')
     AND n.nspname = CASE WHEN cardinality(p) > 1 THEN p[1] ELSE session_user END;
  IF i IS NULL THEN RAISE EXCEPTION 'ORA-01418: specified index does not exist'; END IF;
  DELETE FROM sys.index_monitoring m WHERE NOT EXISTS (SELECT FROM pg_class WHERE oid = m.idx);
  IF monitoring THEN
    INSERT INTO sys.index_monitoring VALUES (i, localtimestamp, NULL, pg_stat_get_numscans(i))
      ON CONFLICT (idx) DO UPDATE SET start_monitoring = excluded.start_monitoring,
      end_monitoring = NULL, base = excluded.base, used = NULL;
  ELSE
    UPDATE sys.index_monitoring SET end_monitoring = localtimestamp, used = pg_stat_get_numscans(i) > base
     WHERE idx = i AND end_monitoring IS NULL;
  END IF;
END$$;
DO $$DECLARE f regprocedure;
BEGIN
  FOR f IN SELECT oid FROM pg_proc WHERE pronamespace = 'sys'::regnamespace AND prosecdef LOOP
    EXECUTE format('ALTER FUNCTION %s SET search_path = pg_catalog, sys, pg_temp', f);
  END LOOP;
END$$;

-- Oracle's functions. DECODE(expr, search, result [, search, result]... [, default]) with text,
-- numeric or timestamp results; NULL matches NULL as in Oracle.
DO $$DECLARE t text; a text; b text;
BEGIN
  FOREACH t IN ARRAY '{text,numeric,timestamp}'::text[] LOOP
    a := ''; b := '';
    FOR n IN 1..30 LOOP
      a := a || format(', s%s anycompatible, r%s %s', n, n, t);
      b := b || format(' WHEN e IS NOT DISTINCT FROM s%s THEN r%s', n, n);
      EXECUTE format('CREATE OR REPLACE FUNCTION sys.decode(e anycompatible%s) RETURNS %s
        LANGUAGE sql IMMUTABLE AS $f$SELECT CASE%s END$f$', a, t, b);
      EXECUTE format('CREATE OR REPLACE FUNCTION sys.decode(e anycompatible%s, d %s) RETURNS %s
        LANGUAGE sql IMMUTABLE AS $f$SELECT CASE%s ELSE d END$f$', a, t, t, b);
    END LOOP;
  END LOOP;
END$$;
CREATE OR REPLACE FUNCTION sys.nvl(anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION sys.to_number(text) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT $1::numeric';
-- Oracle subtracts DATEs to a number of days; here that difference is an interval, so these
-- take an interval as that number of days.
CREATE OR REPLACE FUNCTION sys.numtodsinterval(numeric, text) RETURNS interval LANGUAGE sql IMMUTABLE
  AS $$SELECT $1 * ('1 ' || $2)::interval$$;
CREATE OR REPLACE FUNCTION sys.numtodsinterval(interval, text) RETURNS interval LANGUAGE sql IMMUTABLE
  AS $$SELECT $1 * extract(epoch FROM ('1 ' || $2)::interval) / 86400$$;
CREATE OR REPLACE FUNCTION sys.trunc(interval, integer DEFAULT 0) RETURNS numeric LANGUAGE sql IMMUTABLE
  AS 'SELECT trunc(extract(epoch FROM $1) / 86400, $2)';
-- Oracle converts a VARCHAR2 operand of * to a number (V$PARAMETER.VALUE * blocks).
CREATE OR REPLACE FUNCTION sys._mul(numeric, text) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT $1 * $2::numeric';
DO $$BEGIN
  IF to_regoperator('sys.*(numeric,text)') IS NULL THEN
    CREATE OPERATOR sys.* (FUNCTION = sys._mul, LEFTARG = numeric, RIGHTARG = text);
  END IF;
END$$;
CREATE OR REPLACE FUNCTION sys.sys_context(namespace text, parameter text, length integer DEFAULT 256)
RETURNS text LANGUAGE sql STABLE AS $$
  SELECT left(CASE WHEN p IN ('SESSION_USER','CURRENT_USER') THEN sys._n(session_user)
    WHEN p = 'CURRENT_SCHEMA' THEN sys._n(current_schema) WHEN p = 'IP_ADDRESS' THEN host(inet_client_addr())
    WHEN p IN ('HOST','TERMINAL') THEN coalesce(a.client_hostname, host(a.client_addr), sys._host())
    WHEN p = 'MODULE' THEN a.application_name WHEN p = 'SERVER_HOST' THEN sys._host()
    WHEN p IN ('DB_NAME','INSTANCE_NAME','SERVICE_NAME') THEN current_database()
    WHEN p IN ('SID','SESSIONID') THEN pg_backend_pid()::text
    WHEN p = 'ISDBA' THEN upper(r.rolsuper::text) END, length)
  FROM sys._act() a, pg_roles r, upper(parameter) p
  WHERE upper(namespace) = 'USERENV' AND a.pid = pg_backend_pid() AND r.rolname = session_user$$;

-- Base views, one per family: DBA_x, ALL_x and USER_x are generated from sys._x below.
-- ALL_x keeps the rows whose table (hidden _oid) the user holds a privilege on; USER_x its owner's rows.
CREATE VIEW sys._tables AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) table_name, sys._ts(c.reltablespace) tablespace_name,
  'VALID' status, 100 - coalesce((SELECT substring(o from 12)::int FROM unnest(c.reloptions) o
    WHERE o LIKE 'fillfactor=%'), 100) pct_free,
  current_setting('block_size')::numeric initial_extent, current_setting('block_size')::numeric next_extent,
  CASE c.relpersistence WHEN 'u' THEN 'NO' ELSE 'YES' END logging,
  CASE WHEN c.reltuples >= 0 THEN c.reltuples::numeric END num_rows,
  CASE WHEN c.reltuples >= 0 THEN c.relpages::numeric END blocks,
  (SELECT sum(s.stawidth) FROM pg_statistic s WHERE s.starelid = c.oid AND NOT s.stainherit) avg_row_len,
  CASE WHEN c.reltuples >= 0 THEN least(c.reltuples, 300 * current_setting('default_statistics_target')::int)::numeric END sample_size,
  greatest(pg_stat_get_last_analyze_time(c.oid), pg_stat_get_last_autoanalyze_time(c.oid))::timestamp(0) last_analyzed,
  CASE c.relkind WHEN 'p' THEN 'YES' ELSE 'NO' END partitioned,
  CASE c.relpersistence WHEN 't' THEN 'Y' ELSE 'N' END temporary, 'N' secondary, 'NO' nested,
  c.oid _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
WHERE c.relkind IN ('r','p','f') AND sys._us(n.nspname);

CREATE VIEW sys._tab_columns AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) table_name, sys._n(a.attname) column_name, y.data_type,
  y.data_length, y.data_precision, y.data_scale, CASE WHEN a.attnotnull THEN 'N' ELSE 'Y' END nullable,
  row_number() OVER (PARTITION BY c.oid ORDER BY a.attnum)::numeric column_id,
  length(sys._ox(pg_get_expr(d.adbin, d.adrelid)))::numeric default_length,
  sys._ox(pg_get_expr(d.adbin, d.adrelid)) data_default,
  (CASE WHEN s.stadistinct >= 0 THEN s.stadistinct ELSE -s.stadistinct * greatest(c.reltuples, 0) END)::numeric num_distinct,
  (s.stanullfrac * greatest(c.reltuples, 0))::numeric num_nulls, s.stawidth::numeric avg_col_len,
  greatest(pg_stat_get_last_analyze_time(c.oid), pg_stat_get_last_autoanalyze_time(c.oid))::timestamp(0) last_analyzed,
  CASE WHEN y.data_type IN ('VARCHAR2','CHAR') THEN y.data_length ELSE 0 END char_length,
  CASE WHEN y.data_type IN ('VARCHAR2','CHAR') THEN 'B' END char_used,
  c.oid _oid, a.attnum _att,
  CASE WHEN y.data_type IN ('VARCHAR2','CHAR') THEN format('%s(%s)', y.data_type, y.data_length)
    WHEN y.data_type IN ('NUMBER','FLOAT') AND y.data_precision IS NOT NULL
      THEN format('%s(%s)', y.data_type, concat_ws(',', y.data_precision, y.data_scale))
    WHEN y.data_type = 'NUMBER' AND y.data_scale = 0 THEN 'NUMBER(*,0)' ELSE y.data_type END _decl
FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace
LEFT JOIN pg_attrdef d ON d.adrelid = a.attrelid AND d.adnum = a.attnum
LEFT JOIN pg_statistic s ON s.starelid = a.attrelid AND s.staattnum = a.attnum AND NOT s.stainherit
CROSS JOIN LATERAL (SELECT format_type(a.atttypid, NULL) ty, a.atttypmod m) t
CROSS JOIN LATERAL (SELECT
  CASE t.ty WHEN 'character varying' THEN 'VARCHAR2' WHEN 'character' THEN 'CHAR' WHEN 'text' THEN 'CLOB'
    WHEN 'bytea' THEN 'BLOB' WHEN 'numeric' THEN 'NUMBER' WHEN 'smallint' THEN 'NUMBER' WHEN 'integer' THEN 'NUMBER'
    WHEN 'bigint' THEN 'NUMBER' WHEN 'double precision' THEN 'FLOAT' WHEN 'real' THEN 'FLOAT' WHEN 'date' THEN 'DATE'
    WHEN 'timestamp without time zone' THEN CASE WHEN t.m = 0 THEN 'DATE'
      ELSE format('TIMESTAMP(%s)', CASE WHEN t.m < 0 THEN 6 ELSE t.m END) END
    WHEN 'timestamp with time zone' THEN format('TIMESTAMP(%s) WITH TIME ZONE', CASE WHEN t.m < 0 THEN 6 ELSE t.m END)
    ELSE upper(t.ty) END data_type,
  (CASE WHEN t.ty IN ('character varying','character') THEN CASE WHEN t.m >= 4 THEN t.m - 4
      WHEN t.ty = 'character' THEN 1 ELSE 4000 END
    WHEN t.ty IN ('numeric','smallint','integer','bigint','double precision','real') THEN 22
    WHEN t.ty IN ('text','bytea') THEN 4000 WHEN t.ty = 'date' OR t.ty LIKE 'timestamp w%' AND t.m = 0 THEN 7
    WHEN t.ty = 'timestamp without time zone' THEN 11 WHEN t.ty = 'timestamp with time zone' THEN 13
    ELSE nullif(a.attlen, -1) END)::numeric data_length,
  (CASE WHEN t.ty = 'numeric' AND t.m >= 4 THEN (t.m - 4) >> 16 WHEN t.ty = 'double precision' THEN 126
    WHEN t.ty = 'real' THEN 63 END)::numeric data_precision,
  (CASE WHEN t.ty = 'numeric' AND t.m >= 4 THEN (t.m - 4) & 65535 WHEN t.ty IN ('smallint','integer','bigint') THEN 0
    WHEN t.ty LIKE 'timestamp%' AND t.m <> 0 THEN CASE WHEN t.m < 0 THEN 6 ELSE t.m END END)::numeric data_scale) y
WHERE a.attnum > 0 AND NOT a.attisdropped AND c.relkind IN ('r','p','f','v','m') AND sys._us(n.nspname);

CREATE VIEW sys._tab_comments AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) table_name, CASE WHEN c.relkind IN ('v','m') THEN 'VIEW' ELSE 'TABLE' END table_type,
  obj_description(c.oid, 'pg_class') comments, c.oid _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
WHERE c.relkind IN ('r','p','f','v','m') AND sys._us(n.nspname);

CREATE VIEW sys._col_comments AS
SELECT owner, table_name, column_name, col_description(_oid, _att) comments, _oid FROM sys._tab_columns;

CREATE VIEW sys._constraints AS
SELECT sys._n(n.nspname) owner, sys._n(k.conname) constraint_name, translate(k.contype, 'pufc', 'PURC') constraint_type,
  sys._n(c.relname) table_name,
  CASE k.contype WHEN 'c' THEN sys._ox(substring(pg_get_constraintdef(k.oid) from '^CHECK \((.*)\)')) END search_condition,
  sys._n(rn.nspname) r_owner, sys._n(rk.conname) r_constraint_name,
  CASE WHEN k.contype = 'f' THEN CASE k.confdeltype WHEN 'c' THEN 'CASCADE' WHEN 'n' THEN 'SET NULL'
    WHEN 'd' THEN 'SET DEFAULT' ELSE 'NO ACTION' END END delete_rule, 'ENABLED' status,
  CASE WHEN k.condeferrable THEN 'DEFERRABLE' ELSE 'NOT DEFERRABLE' END "deferrable",
  CASE WHEN k.condeferred THEN 'DEFERRED' ELSE 'IMMEDIATE' END deferred,
  CASE WHEN k.convalidated THEN 'VALIDATED' ELSE 'NOT VALIDATED' END validated, 'USER NAME' generated,
  sys._ct(k.xmin) last_change, CASE WHEN i.oid IS NOT NULL THEN sys._n(n.nspname) END index_owner,
  sys._n(i.relname) index_name, c.oid _oid, k.conkey _key
FROM pg_constraint k JOIN pg_class c ON c.oid = k.conrelid JOIN pg_namespace n ON n.oid = c.relnamespace
LEFT JOIN pg_class i ON i.oid = k.conindid AND k.contype IN ('p','u')
LEFT JOIN pg_constraint rk ON k.contype = 'f' AND rk.conrelid = k.confrelid AND rk.conindid = k.conindid AND rk.contype IN ('p','u')
LEFT JOIN pg_namespace rn ON rn.oid = rk.connamespace
WHERE k.contype IN ('p','u','f','c') AND sys._us(n.nspname);

CREATE VIEW sys._cons_columns AS
SELECT k.owner, k.constraint_name, k.table_name, sys._n(a.attname) column_name, u.ord::numeric position, k._oid
FROM sys._constraints k CROSS JOIN LATERAL unnest(k._key) WITH ORDINALITY u(att, ord)
JOIN pg_attribute a ON a.attrelid = k._oid AND a.attnum = u.att;

CREATE VIEW sys._indexes AS
SELECT sys._n(n.nspname) owner, sys._n(i.relname) index_name,
  CASE WHEN am.amname <> 'btree' THEN 'DOMAIN' WHEN x.indexprs IS NOT NULL THEN 'FUNCTION-BASED NORMAL' ELSE 'NORMAL' END index_type,
  sys._n(tn.nspname) table_owner, sys._n(t.relname) table_name, 'TABLE' table_type,
  CASE WHEN x.indisunique THEN 'UNIQUE' ELSE 'NONUNIQUE' END uniqueness, sys._ts(i.reltablespace) tablespace_name,
  current_setting('block_size')::numeric initial_extent, current_setting('block_size')::numeric next_extent,
  CASE i.relpersistence WHEN 'u' THEN 'NO' ELSE 'YES' END logging,
  CASE WHEN i.reltuples >= 0 THEN i.relpages::numeric END leaf_blocks,
  CASE WHEN x.indisunique AND i.reltuples >= 0 THEN i.reltuples::numeric END distinct_keys,
  CASE WHEN x.indisvalid THEN 'VALID' ELSE 'UNUSABLE' END status,
  CASE WHEN i.reltuples >= 0 THEN i.reltuples::numeric END num_rows,
  greatest(pg_stat_get_last_analyze_time(t.oid), pg_stat_get_last_autoanalyze_time(t.oid))::timestamp(0) last_analyzed,
  CASE i.relkind WHEN 'I' THEN 'YES' ELSE 'NO' END partitioned, CASE i.relpersistence WHEN 't' THEN 'Y' ELSE 'N' END temporary,
  'N' generated, 'VISIBLE' visibility, t.oid _oid, i.oid _iid
FROM pg_index x JOIN pg_class i ON i.oid = x.indexrelid JOIN pg_class t ON t.oid = x.indrelid
JOIN pg_namespace n ON n.oid = i.relnamespace JOIN pg_namespace tn ON tn.oid = t.relnamespace JOIN pg_am am ON am.oid = i.relam
WHERE sys._us(n.nspname);

CREATE VIEW sys._ind_columns AS
SELECT ix.owner index_owner, ix.index_name, ix.table_owner, ix.table_name,
  CASE WHEN k.att > 0 THEN sys._n(a.attname) ELSE sys._ox(pg_get_indexdef(ix._iid, k.ord::int, true)) END column_name,
  k.ord::numeric column_position, CASE WHEN k.opt & 1 = 1 THEN 'DESC' ELSE 'ASC' END descend, ix._oid
FROM sys._indexes ix JOIN pg_index x ON x.indexrelid = ix._iid
CROSS JOIN LATERAL unnest(x.indkey::int2[], x.indoption::int2[]) WITH ORDINALITY k(att, opt, ord)
LEFT JOIN pg_attribute a ON a.attrelid = x.indrelid AND a.attnum = k.att
WHERE k.ord <= x.indnkeyatts;

CREATE VIEW sys._objects AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) object_name, NULL::text subobject_name, c.oid::int8::numeric object_id,
  nullif(c.relfilenode, 0)::int8::numeric data_object_id,
  CASE c.relkind WHEN 'v' THEN 'VIEW' WHEN 'm' THEN 'MATERIALIZED VIEW' WHEN 'S' THEN 'SEQUENCE'
    WHEN 'i' THEN 'INDEX' WHEN 'I' THEN 'INDEX' ELSE 'TABLE' END object_type,
  sys._ct(c.xmin) created, sys._ct(c.xmin) last_ddl_time, to_char(sys._ct(c.xmin), 'YYYY-MM-DD:HH24:MI:SS') "timestamp",
  'VALID' status, CASE c.relpersistence WHEN 't' THEN 'Y' ELSE 'N' END temporary, 'N' generated, 'N' secondary,
  coalesce(x.indrelid, c.oid) _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace LEFT JOIN pg_index x ON x.indexrelid = c.oid
WHERE c.relkind IN ('r','p','f','v','m','S','i','I') AND sys._us(n.nspname)
UNION ALL
SELECT owner, name, NULL, abs(hashtext(owner || '.' || name || '.' || type)), NULL, type, created, last_ddl_time,
  to_char(last_ddl_time, 'YYYY-MM-DD:HH24:MI:SS'), 'VALID', 'N', 'N', 'N', NULL FROM sys.plsql_units
UNION ALL
SELECT owner, name, NULL, abs(hashtext(owner || '.' || name || '.' || type)), NULL, type, created, created,
  to_char(created, 'YYYY-MM-DD:HH24:MI:SS'), 'VALID', 'N', 'N', 'N', NULL
FROM (SELECT owner, synonym_name, 'SYNONYM', created FROM sys.synonyms
      UNION ALL SELECT owner, db_link, 'DATABASE LINK', created FROM sys.db_links) k(owner, name, type, created);

CREATE VIEW sys._views AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) view_name, length(v.text)::numeric text_length, v.text,
  CASE WHEN pg_relation_is_updatable(c.oid, true) & 28 = 0 THEN 'Y' ELSE 'N' END read_only, c.oid _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
CROSS JOIN LATERAL (SELECT rtrim(pg_get_viewdef(c.oid, true), ';') text) v
WHERE c.relkind = 'v' AND sys._us(n.nspname);

-- Triggers: read from the stored source (BEFORE|AFTER|INSTEAD OF events ON [owner.]table ...).
CREATE VIEW sys._triggers AS
SELECT u.owner, u.name trigger_name,
  CASE WHEN m[1] ~* '^instead' THEN 'INSTEAD OF'
    ELSE upper(m[1]) || CASE WHEN h ~* '\mfor\s+each\s+row\M' THEN ' EACH ROW' ELSE ' STATEMENT' END END trigger_type,
  upper(regexp_replace(regexp_replace(m[2], '\s+of\s+[\w$#"]+(\s*,\s*[\w$#"]+)*', '', 'gi'), '\s+', ' ', 'g')) triggering_event,
  CASE WHEN m[4] IS NULL THEN u.owner ELSE sys._id(m[3]) END table_owner, 'TABLE' base_object_type,
  sys._id(coalesce(m[4], m[3])) table_name, NULL::text column_name,
  coalesce(upper(regexp_replace(substring(h from '(?i)(\mreferencing(\s+(new|old|parent)\s+as\s+[\w$#"]+)+)'), '\s+', ' ', 'g')),
    'REFERENCING NEW AS NEW OLD AS OLD') referencing_names,
  substring(h from '(?i)\mwhen\s*\((.*)\)\s*$') when_clause, 'ENABLED' status,
  regexp_replace(h, '(?i)^\s*create\s+(or\s+replace\s+)?((no)?editionable\s+)?trigger\s+', '') description,
  'PL/SQL' action_type, substring(u.source from length(h) + 1) trigger_body, NULL::oid _oid
FROM sys.plsql_units u
CROSS JOIN LATERAL (SELECT coalesce(substring(u.source from '(?is)^(.*?)\m(?:declare|begin|call|compound)\M'), u.source) h) p
CROSS JOIN LATERAL regexp_match(p.h, '(?i)^\s*create\s+(?:or\s+replace\s+)?(?:(?:no)?editionable\s+)?trigger\s+\S+\s+'
  '(before|after|instead\s+of)\s+((?:insert|delete|update(?:\s+of\s+[\w$#"]+(?:\s*,\s*[\w$#"]+)*)?)'
  '(?:\s+or\s+(?:insert|delete|update(?:\s+of\s+[\w$#"]+(?:\s*,\s*[\w$#"]+)*)?))*)'
  '\s+on\s+("[^"]+"|[\w$#]+)(?:\s*\.\s*("[^"]+"|[\w$#]+))?') m
WHERE u.type = 'TRIGGER';

CREATE VIEW sys._sequences AS
SELECT sys._n(n.nspname) sequence_owner, sys._n(c.relname) sequence_name, s.seqmin::numeric min_value,
  s.seqmax::numeric max_value, s.seqincrement::numeric increment_by, CASE WHEN s.seqcycle THEN 'Y' ELSE 'N' END cycle_flag,
  'N' order_flag, s.seqcache::numeric cache_size,
  coalesce(CASE WHEN has_sequence_privilege(c.oid, 'SELECT,USAGE') THEN pg_sequence_last_value(c.oid) + s.seqincrement END,
    s.seqstart)::numeric last_number, c.oid _oid
FROM pg_sequence s JOIN pg_class c ON c.oid = s.seqrelid JOIN pg_namespace n ON n.oid = c.relnamespace
WHERE sys._us(n.nspname);

-- The dictionary views reach every user through the search path: Oracle's public synonyms; then the users' own.
CREATE VIEW sys._synonyms AS
SELECT 'PUBLIC' owner, upper(relname) synonym_name, 'SYS' table_owner, upper(relname) table_name, NULL::text db_link,
  NULL::oid _oid
FROM pg_class WHERE relnamespace = 'sys'::regnamespace AND relkind = 'v' AND relname !~ '^(_|pg_)'
UNION ALL
SELECT owner, synonym_name, table_owner, table_name, db_link, NULL FROM sys.synonyms;

CREATE VIEW sys._db_links AS SELECT owner, db_link, username, host, created, NULL::oid _oid FROM sys.db_links;

CREATE VIEW sys._procedures AS
SELECT u.owner, u.name object_name, p.sub procedure_name, abs(hashtext(u.owner || '.' || u.name || '.' || u.type))::numeric object_id,
  p.ord::numeric subprogram_id, NULL::text overload, u.type object_type, 'NO' aggregate, 'NO' pipelined, 'NO' parallel,
  'NO' interface, CASE WHEN u.source ~* '\mdeterministic\M' THEN 'YES' ELSE 'NO' END deterministic,
  CASE WHEN u.source ~* '\mauthid\s+current_user\M' THEN 'CURRENT_USER' ELSE 'DEFINER' END authid, NULL::oid _oid
FROM sys.plsql_units u CROSS JOIN LATERAL (SELECT NULL sub, 0 ord UNION ALL
  SELECT sys._id(r.m[2]), r.ord FROM regexp_matches(u.source, '\m(procedure|function)\s+("[^"]+"|[\w$#]+)', 'gi') WITH ORDINALITY r(m, ord)
  WHERE u.type = 'PACKAGE') p
WHERE u.type <> 'PACKAGE BODY';

-- Units are stored, never compiled, so no unit has compile errors.
CREATE VIEW sys._errors AS
SELECT owner, name, type, 0::numeric sequence, 0::numeric line, 0::numeric position, ''::text text,
  'ERROR' attribute, 0::numeric message_number, NULL::oid _oid FROM sys.plsql_units WHERE false;

CREATE VIEW sys._source AS
SELECT u.owner, u.name, u.type, l.line::numeric line,
  l.text || CASE WHEN l.line < cardinality(s.a) THEN E'\n' ELSE '' END text, NULL::oid _oid
FROM sys.plsql_units u
CROSS JOIN LATERAL (SELECT string_to_array(regexp_replace(replace(u.source, E'\r', ''),
  '^\s*create\s+(or\s+replace\s+)?((no)?editionable\s+)?', '', 'i'), E'\n') a) s
CROSS JOIN LATERAL unnest(s.a) WITH ORDINALITY l(text, line);

-- Segments: every relation of this database that has storage (main, free space and visibility forks).
CREATE VIEW sys._segments AS
SELECT sys._n(n.nspname) owner, sys._n(c.relname) segment_name, NULL::text partition_name,
  CASE c.relkind WHEN 'i' THEN CASE WHEN n.nspname = 'pg_toast' THEN 'LOBINDEX' ELSE 'INDEX' END
    WHEN 't' THEN 'LOBSEGMENT' ELSE 'TABLE' END segment_type,
  sys._ts(c.reltablespace) tablespace_name, coalesce(nullif(c.reltablespace, 0),
    (SELECT dattablespace FROM pg_database WHERE datname = current_database()))::int8::numeric header_file, b.bytes,
  trunc(b.bytes / z.bs) blocks, ceil(b.bytes / z.seg) extents, z.bs initial_extent, z.bs next_extent, 1::numeric min_extents,
  floor(4294967295 * z.bs / z.seg) max_extents, NULL::numeric pct_increase, 'DEFAULT' buffer_pool, c.oid _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
CROSS JOIN LATERAL (SELECT current_setting('block_size')::numeric bs, pg_size_bytes(current_setting('segment_size')) seg) z
CROSS JOIN LATERAL (SELECT (pg_relation_size(c.oid) + pg_relation_size(c.oid, 'fsm') + pg_relation_size(c.oid, 'vm'))::numeric bytes) b
WHERE c.relkind IN ('r','m','t','i') AND c.relpersistence <> 't';

CREATE VIEW sys._users AS
SELECT sys._n(r.rolname) username, (CASE WHEN r.rolsuper THEN 0 ELSE r.oid::int8 END)::numeric user_id, NULL::text password,
  CASE WHEN NOT r.rolcanlogin THEN 'LOCKED' WHEN r.rolvaliduntil < now() THEN 'EXPIRED' ELSE 'OPEN' END account_status,
  NULL::timestamp lock_date, r.rolvaliduntil::timestamp(0) expiry_date, sys._ts(0) default_tablespace,
  sys._ts(0) temporary_tablespace, sys._ct(r.xmin) created, 'DEFAULT' profile,
  CASE WHEN r.rolpassword IS NULL THEN 'NONE' ELSE 'PASSWORD' END authentication_type,
  CASE WHEN r.oid < 16384 THEN 'Y' ELSE 'N' END oracle_maintained, NULL::oid _oid
FROM pg_authid r WHERE r.rolname !~ '^pg_';

CREATE VIEW sys._tab_privs AS
SELECT CASE WHEN p.grantee = 0 THEN 'PUBLIC' ELSE sys._n(pg_get_userbyid(p.grantee)) END grantee, sys._n(n.nspname) owner,
  sys._n(c.relname) table_name, sys._n(pg_get_userbyid(p.grantor)) grantor, p.privilege_type privilege,
  CASE WHEN p.is_grantable THEN 'YES' ELSE 'NO' END grantable, 'NO' hierarchy,
  CASE c.relkind WHEN 'v' THEN 'VIEW' WHEN 'm' THEN 'MATERIALIZED VIEW' WHEN 'S' THEN 'SEQUENCE' ELSE 'TABLE' END type,
  c.oid _oid
FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace CROSS JOIN LATERAL aclexplode(c.relacl) p
WHERE p.grantee <> c.relowner AND c.relkind IN ('r','p','f','v','m','S') AND sys._us(n.nspname);

DO $$DECLARE f record; c text; u text;
BEGIN
  FOR f IN SELECT * FROM (VALUES ('tables','{owner}'::text[],NULL,NULL), ('tab_columns','{owner}',NULL,NULL),
      ('tab_comments','{owner}',NULL,NULL), ('col_comments','{owner}',NULL,NULL), ('constraints','{}',NULL,NULL),
      ('cons_columns','{}',NULL,NULL), ('indexes','{owner}',NULL,NULL), ('ind_columns','{index_owner,table_owner}',NULL,NULL),
      ('objects','{owner}',NULL,NULL), ('views','{owner}',NULL,NULL), ('triggers','{owner}',NULL,NULL),
      ('sequences','{sequence_owner}',NULL,NULL), ('synonyms','{owner}',NULL,NULL), ('db_links','{owner}',NULL,NULL),
      ('procedures','{owner}',NULL,NULL), ('errors','{owner}',NULL,NULL), ('source','{owner}',NULL,NULL),
      ('segments','{owner}',NULL,NULL), ('users','{}',NULL,NULL),
      ('tab_privs','{}','sys._n(current_user) IN (grantee, owner, grantor)',
       'grantee = ''PUBLIC'' OR sys._n(current_user) IN (grantee, owner, grantor)')) v(fam, udrop, upred, apred) LOOP
    SELECT string_agg(quote_ident(attname), ', ' ORDER BY attnum) FILTER (WHERE attname !~ '^_'),
           string_agg(quote_ident(attname), ', ' ORDER BY attnum) FILTER (WHERE attname !~ '^_' AND attname <> ALL (f.udrop)),
           coalesce(f.upred, min(attname::text) FILTER (WHERE attnum = 1) || ' = sys._n(current_user)')
      INTO c, u, f.upred FROM pg_attribute WHERE attrelid = ('sys._' || f.fam)::regclass AND attnum > 0;
    EXECUTE format('CREATE VIEW sys.dba_%1$s AS SELECT %2$s FROM sys._%1$s;
      CREATE VIEW sys.all_%1$s AS SELECT %2$s FROM sys._%1$s WHERE %4$s;
      CREATE VIEW sys.user_%1$s AS SELECT %3$s FROM sys._%1$s WHERE %5$s', f.fam, c, u,
      coalesce(f.apred, '_oid IS NULL OR has_table_privilege(_oid, ''SELECT,INSERT,UPDATE,DELETE,TRUNCATE,REFERENCES,TRIGGER'')'),
      f.upred);
  END LOOP;
END$$;

CREATE VIEW sys.dual AS SELECT 'X'::varchar(1) dummy;

CREATE VIEW sys.dba_tablespaces AS
SELECT sys._n(spcname) tablespace_name, current_setting('block_size')::numeric block_size,
  current_setting('block_size')::numeric initial_extent, current_setting('block_size')::numeric next_extent,
  1::numeric min_extents, floor(4294967295 * current_setting('block_size')::numeric / pg_size_bytes(current_setting('segment_size'))) max_extents,
  'ONLINE' status, 'PERMANENT' contents, 'LOGGING' logging, 'LOCAL' extent_management, 'SYSTEM' allocation_type,
  'AUTO' segment_space_management
FROM pg_tablespace;
CREATE VIEW sys.user_tablespaces AS SELECT * FROM sys.dba_tablespaces;

-- A tablespace's data file is its directory for this database; its size is that of the segments in it.
CREATE VIEW sys.dba_data_files AS
SELECT CASE t.spcname WHEN 'pg_default' THEN d.setting || '/base/' || b.oid WHEN 'pg_global' THEN d.setting || '/global'
    ELSE pg_tablespace_location(t.oid) END file_name, t.oid::int8::numeric file_id, sys._n(t.spcname) tablespace_name,
  g.bytes, trunc(g.bytes / current_setting('block_size')::numeric) blocks, 'AVAILABLE' status, t.oid::int8::numeric relative_fno,
  'YES' autoextensible, NULL::numeric maxbytes, NULL::numeric maxblocks, 1::numeric increment_by, g.bytes user_bytes,
  trunc(g.bytes / current_setting('block_size')::numeric) user_blocks,
  CASE t.spcname WHEN 'pg_global' THEN 'SYSTEM' ELSE 'ONLINE' END online_status
FROM pg_tablespace t JOIN pg_database b ON b.datname = current_database()
JOIN sys._settings() d ON d.name = 'data_directory'
CROSS JOIN LATERAL (SELECT coalesce(sum(s.bytes), 0) bytes FROM sys._segments s WHERE s.header_file = t.oid::int8) g;

-- Free space: what the free space maps record inside the segments.
CREATE VIEW sys.dba_free_space AS
SELECT s.tablespace_name, s.header_file file_id, NULL::numeric block_id, f.bytes,
  ceil(f.bytes / current_setting('block_size')::numeric) blocks, s.header_file relative_fno
FROM sys._free() f JOIN sys._segments s ON s._oid = f.rel WHERE f.bytes > 0;

CREATE VIEW sys.dictionary AS
SELECT upper(c.relname) table_name, obj_description(c.oid, 'pg_class') comments FROM pg_class c
WHERE c.relnamespace = 'sys'::regnamespace AND c.relkind = 'v' AND c.relname !~ '^(_|pg_)';

CREATE VIEW sys.v$version AS SELECT version() banner;

CREATE VIEW sys.v$instance AS
SELECT 1::numeric instance_number, current_database() instance_name, sys._host() host_name,
  split_part(current_setting('server_version'), ' ', 1) version, pg_postmaster_start_time()::timestamp(0) startup_time,
  'OPEN' status, 'NO' parallel, 1::numeric "thread#",
  CASE current_setting('archive_mode') WHEN 'off' THEN 'STOPPED' ELSE 'STARTED' END archiver,
  CASE WHEN d.datallowconn THEN 'ALLOWED' ELSE 'RESTRICTED' END logins, 'NO' shutdown_pending, 'ACTIVE' database_status,
  CASE WHEN pg_is_in_recovery() THEN 'STANDBY_INSTANCE' ELSE 'PRIMARY_INSTANCE' END instance_role
FROM pg_database d WHERE d.datname = current_database();

CREATE VIEW sys.v$database AS
SELECT c.system_identifier::numeric dbid, current_database() name,
  to_timestamp(c.system_identifier >> 32)::timestamp(0) created,
  CASE current_setting('archive_mode') WHEN 'off' THEN 'NOARCHIVELOG' ELSE 'ARCHIVELOG' END log_mode,
  CASE WHEN pg_is_in_recovery() THEN 'READ ONLY' ELSE 'READ WRITE' END open_mode,
  CASE WHEN pg_is_in_recovery() THEN 'PHYSICAL STANDBY' ELSE 'PRIMARY' END database_role
FROM pg_control_system() c;

-- PostgreSQL's settings, and Oracle's names for those that have a PostgreSQL counterpart.
CREATE VIEW sys.v$parameter AS
SELECT row_number() OVER (ORDER BY p.name)::numeric num, p.name,
  CASE p.vartype WHEN 'bool' THEN 1 WHEN 'integer' THEN 3 WHEN 'real' THEN 3 ELSE 2 END::numeric type,
  p.value, p.display_value, CASE WHEN p.source = 'default' THEN 'TRUE' ELSE 'FALSE' END isdefault,
  CASE WHEN p.context IN ('user','superuser') THEN 'TRUE' ELSE 'FALSE' END isses_modifiable,
  CASE WHEN p.context IN ('user','superuser','sighup') THEN 'IMMEDIATE' WHEN p.context LIKE '%backend' THEN 'DEFERRED'
    ELSE 'FALSE' END issys_modifiable, p.short_desc description
FROM (SELECT lower(s.name) name, s.vartype, s.setting value, s.setting || coalesce(s.unit, '') display_value, s.source, s.context, s.short_desc
      FROM sys._settings() s
      UNION ALL
      SELECT a.o, s.vartype, v.b::text, v.b::text, s.source, s.context, s.short_desc
      FROM sys._settings() s JOIN (VALUES ('db_block_size','block_size'), ('db_recovery_file_dest_size','max_wal_size'),
        ('db_cache_size','shared_buffers'), ('log_buffer','wal_buffers'), ('processes','max_connections'),
        ('sessions','max_connections'), ('db_name','server_version'), ('service_names','server_version'),
        ('instance_name','server_version')) a(o, p) ON a.p = s.name
      CROSS JOIN LATERAL (SELECT CASE WHEN a.o IN ('db_name','service_names','instance_name') THEN current_database()
        WHEN s.unit ~ 'B$' THEN (s.setting::numeric * pg_size_bytes(CASE WHEN s.unit ~ '^\d' THEN s.unit ELSE '1' || s.unit END))::text
        ELSE s.setting END b) v) p;

-- The server parameter file: ALTER SYSTEM's postgresql.auto.conf and postgresql.conf.
CREATE VIEW sys.v$spparameter AS
SELECT '*' sid, s.name, s.vartype type, f.setting value, f.setting display_value,
  CASE WHEN f.name IS NULL THEN 'FALSE' ELSE 'TRUE' END isspecified, f.seqno::numeric ordinal,
  f.sourcefile || ':' || f.sourceline update_comment
FROM sys._settings() s LEFT JOIN (SELECT * FROM sys._filesettings() WHERE applied) f ON f.name = s.name;

CREATE VIEW sys.v$session AS
SELECT a.pid::numeric sid, (extract(epoch FROM a.backend_start)::bigint % 65536)::numeric "serial#",
  (CASE WHEN r.rolsuper OR a.usesysid IS NULL THEN 0 ELSE a.usesysid::int8 END)::numeric "user#", sys._n(a.usename) username,
  CASE WHEN a.state = 'active' THEN sys._cmd(a.query) ELSE 0 END command,
  CASE WHEN a.state = 'active' THEN 'ACTIVE' ELSE 'INACTIVE' END status, 'DEDICATED' server,
  coalesce(sys._n(a.usename), 'SYS') schemaname, a.pid::text process,
  coalesce(a.client_hostname, host(a.client_addr), h.h) machine, a.client_port::numeric port,
  coalesce(host(a.client_addr), 'local') terminal, coalesce(nullif(a.application_name, ''), a.backend_type) program,
  CASE WHEN a.backend_type = 'client backend' THEN 'USER' ELSE 'BACKGROUND' END type,
  CASE WHEN a.state = 'active' THEN coalesce(a.query_id::text, md5(a.query)) END sql_id,
  CASE WHEN a.state = 'active' THEN a.query_start::timestamp(0) END sql_exec_start,
  CASE WHEN a.state <> 'active' AND a.query <> '' THEN coalesce(a.query_id::text, md5(a.query)) END prev_sql_id,
  CASE WHEN a.state <> 'active' THEN a.query_start::timestamp(0) END prev_exec_start,
  a.application_name module, a.backend_start::timestamp(0) logon_time,
  extract(epoch FROM now() - coalesce(a.state_change, a.backend_start))::numeric(12) last_call_et,
  (pg_blocking_pids(a.pid))[1]::numeric blocking_session, coalesce(a.wait_event, 'ON CPU') event,
  CASE WHEN a.wait_event_type IN ('Client','Activity') THEN 'Idle' ELSE coalesce(a.wait_event_type, 'CPU') END wait_class,
  CASE WHEN a.wait_event IS NULL THEN -1 ELSE 0 END::numeric wait_time,
  CASE WHEN a.wait_event IS NULL THEN 'WAITED SHORT TIME' ELSE 'WAITING' END state,
  coalesce(a.datname, 'SYS$BACKGROUND') service_name
FROM sys._act() a LEFT JOIN pg_roles r ON r.oid = a.usesysid CROSS JOIN (SELECT sys._host() h) h;
CREATE VIEW sys.gv$session AS SELECT 1::numeric inst_id, * FROM sys.v$session;

CREATE VIEW sys.v$lock AS
SELECT l.pid::numeric sid,
  CASE l.locktype WHEN 'relation' THEN 'TM' WHEN 'transactionid' THEN 'TX' WHEN 'tuple' THEN 'TX'
    WHEN 'advisory' THEN 'UL' ELSE upper(left(l.locktype, 2)) END type,
  coalesce(l.relation::int8, l.transactionid::text::int8, l.objid::int8, split_part(l.virtualxid, '/', 2)::int8)::numeric id1,
  coalesce(l.page, l.classid::int8, 0)::numeric id2,
  CASE WHEN l.granted THEN m.o ELSE 0 END::numeric lmode, CASE WHEN l.granted THEN 0 ELSE m.o END::numeric request,
  extract(epoch FROM now() - coalesce(l.waitstart, a.xact_start, a.backend_start))::numeric(12) ctime,
  CASE WHEN l.granted AND EXISTS (SELECT FROM pg_locks w WHERE NOT w.granted AND l.pid = ANY (pg_blocking_pids(w.pid)))
    THEN 1 ELSE 0 END::numeric block
FROM pg_locks l LEFT JOIN sys._act() a ON a.pid = l.pid
CROSS JOIN LATERAL (SELECT (ARRAY[1,2,3,4,4,5,6,6])[array_position('{AccessShareLock,RowShareLock,RowExclusiveLock,'
  'ShareUpdateExclusiveLock,ShareLock,ShareRowExclusiveLock,ExclusiveLock,AccessExclusiveLock}'::text[], l.mode)] o) m
WHERE l.pid IS NOT NULL;

CREATE VIEW sys.v$sqlarea AS
SELECT s.sql_id, left(s.q, 1000) sql_text, s.q sql_fulltext, sys._cmd(s.q) command_type,
  sys._n(pg_get_userbyid(s.usr)) parsing_schema_name, to_char(s.loaded, 'YYYY-MM-DD/HH24:MI:SS') first_load_time,
  s.execs executions, 1::numeric loads, s.reads disk_reads, s.gets buffer_gets, s.nrows rows_processed,
  round(s.ela) elapsed_time
FROM sys._sqlarea() s;
CREATE VIEW sys.gv$sqlarea AS SELECT 1::numeric inst_id, * FROM sys.v$sqlarea;

CREATE VIEW sys.v$sysstat AS
SELECT (row_number() OVER () - 1)::numeric "statistic#", x.name, 1::numeric class, x.value::numeric value
FROM (SELECT sum(xact_commit) c, sum(xact_rollback) r, sum(blks_read) br, sum(blks_hit) bh, sum(sessions) se,
        sum(numbackends) nb, sum(temp_files) tf, sum(deadlocks) dl, sum(tup_returned + tup_fetched) tr FROM pg_stat_database) d,
     pg_stat_bgwriter w,
     LATERAL (VALUES ('user commits', d.c), ('user rollbacks', d.r), ('physical reads', d.br),
       ('session logical reads', d.bh + d.br), ('logons cumulative', d.se), ('logons current', d.nb),
       ('sorts (disk)', d.tf), ('enqueue deadlocks', d.dl), ('table scan rows gotten', d.tr),
       ('physical writes', w.buffers_checkpoint + w.buffers_clean + w.buffers_backend),
       ('redo size', CASE WHEN NOT pg_is_in_recovery() THEN pg_current_wal_lsn() - '0/0' END)) x(name, value);

-- Shared memory as the SGA.
CREATE VIEW sys.v$sga AS
SELECT n name, sum(allocated_size)::numeric value FROM (SELECT CASE WHEN name = 'Buffer Blocks' THEN 'Database Buffers'
  WHEN name = 'XLOG Ctl' THEN 'Redo Buffers' WHEN name IS NULL OR name = '<anonymous>' THEN 'Variable Size'
  ELSE 'Fixed Size' END n, allocated_size FROM sys._shmem()) s GROUP BY n;
CREATE VIEW sys.v$sgastat AS
SELECT CASE WHEN name = 'Buffer Blocks' THEN NULL ELSE 'shared pool' END pool, coalesce(name, 'free memory') name,
  allocated_size::numeric bytes FROM sys._shmem();

CREATE VIEW sys.v$license AS
SELECT current_setting('max_connections')::numeric sessions_max,
  (current_setting('max_connections')::int - current_setting('superuser_reserved_connections')::int)::numeric sessions_warning,
  n::numeric sessions_current, sys._hw(n)::numeric sessions_highwater, 0::numeric users_max
FROM (SELECT count(*) n FROM sys._act() WHERE backend_type = 'client backend') a;

-- The SLRU caches (commit log, subtransactions, multixacts ...) stand for the undo segments.
CREATE VIEW sys.v$rollname AS
SELECT (row_number() OVER (ORDER BY name) - 1)::numeric usn, name FROM pg_stat_slru;
CREATE VIEW sys.v$rollstat AS
SELECT r.usn, 0::numeric latch, s.blks_zeroed::numeric extents, (s.blks_zeroed * current_setting('block_size')::int)::numeric rssize,
  (s.blks_written * current_setting('block_size')::int)::numeric writes,
  CASE WHEN s.name = 'Xact' THEN (SELECT count(*) FROM sys._act() WHERE backend_xid IS NOT NULL) ELSE 0 END::numeric xacts,
  (s.blks_hit + s.blks_read)::numeric gets, s.blks_read::numeric waits,
  (s.blks_zeroed * current_setting('block_size')::int)::numeric hwmsize, s.truncates::numeric shrinks,
  s.flushes::numeric wraps, s.blks_zeroed::numeric extends, 'ONLINE' status
FROM pg_stat_slru s JOIN sys.v$rollname r ON r.name = s.name WHERE s.blks_hit + s.blks_read > 0;

CREATE VIEW sys.v$waitstat AS
SELECT x.class, x.count::numeric count, x.time::numeric time
FROM (SELECT sum(blks_read) br, sum(blk_read_time) bt FROM pg_stat_database) d,
     (SELECT sum(blks_read) FILTER (WHERE name = 'Xact') xr, sum(blks_read) FILTER (WHERE name = 'Subtrans') sr FROM pg_stat_slru) s,
     LATERAL (VALUES ('data block', d.br, round(d.bt / 10)), ('undo header', s.xr, 0), ('undo block', s.sr, 0)) x(class, count, time);

-- The system catalogs' buffer reads stand for the dictionary cache.
CREATE VIEW sys.v$rowcache AS
SELECT (row_number() OVER (ORDER BY relname) - 1)::numeric "cache#", 'PARENT' type, 'dc_' || relname parameter,
  (heap_blks_hit + heap_blks_read + coalesce(idx_blks_hit + idx_blks_read, 0))::numeric gets,
  (heap_blks_read + coalesce(idx_blks_read, 0))::numeric getmisses
FROM pg_statio_sys_tables WHERE schemaname = 'pg_catalog';

CREATE VIEW sys.v$librarycache AS
SELECT 'SQL AREA' namespace, sum(executions) gets, sum(executions) - count(*) gethits,
  round((sum(executions) - count(*)) / nullif(sum(executions), 0), 4) gethitratio, sum(executions) pins,
  sum(executions) - count(*) pinhits, round((sum(executions) - count(*)) / nullif(sum(executions), 0), 4) pinhitratio,
  sum(loads) - count(*) reloads, 0::numeric invalidations
FROM sys.v$sqlarea;

-- Index monitoring of the current user's indexes.
CREATE VIEW sys.v$object_usage AS
SELECT sys._n(c.relname) index_name, sys._n(t.relname) table_name,
  CASE WHEN m.end_monitoring IS NULL THEN 'YES' ELSE 'NO' END monitoring,
  CASE WHEN coalesce(m.used, pg_stat_get_numscans(c.oid) > m.base) THEN 'YES' ELSE 'NO' END used,
  to_char(m.start_monitoring, 'MM/DD/YYYY HH24:MI:SS') start_monitoring, to_char(m.end_monitoring, 'MM/DD/YYYY HH24:MI:SS') end_monitoring
FROM sys.index_monitoring m JOIN pg_class c ON c.oid = m.idx JOIN pg_index x ON x.indexrelid = c.oid
JOIN pg_class t ON t.oid = x.indrelid JOIN pg_namespace n ON n.oid = c.relnamespace WHERE n.nspname = current_user;

-- The WAL segments in pg_wal stand for the archived logs; max_wal_size bounds them (db_recovery_file_dest_size).
CREATE VIEW sys.v$archived_log AS
SELECT (row_number() OVER (ORDER BY w.name))::numeric recid, 'pg_wal/' || w.name name, 1::numeric "thread#",
  (('x' || substr(w.name, 9, 8))::bit(32)::bigint * (4294967296 / pg_size_bytes(current_setting('wal_segment_size')))
    + ('x' || substr(w.name, 17, 8))::bit(32)::bigint)::numeric "sequence#",
  w.modification::timestamp(0) completion_time, (w.size / current_setting('wal_block_size')::int)::numeric blocks,
  current_setting('wal_block_size')::numeric block_size, CASE WHEN w.archived THEN 'YES' ELSE 'NO' END archived,
  'NO' deleted, 'A' status
FROM sys._wal() w;

GRANT SELECT ON ALL TABLES IN SCHEMA sys TO PUBLIC;
GRANT INSERT, UPDATE, DELETE ON sys.plsql_units, sys.synonyms, sys.db_links TO PUBLIC;

-- As in Oracle, a table made in a user's schema belongs to that user, whoever makes it.
CREATE OR REPLACE FUNCTION sys._own() RETURNS event_trigger LANGUAGE plpgsql SECURITY DEFINER AS $$
DECLARE r record;
BEGIN
  FOR r IN SELECT c.oid::regclass t, n.nspowner o FROM pg_event_trigger_ddl_commands() d
      JOIN pg_class c ON c.oid = d.objid JOIN pg_namespace n ON n.oid = c.relnamespace
      WHERE d.classid = 'pg_class'::regclass AND c.relkind IN ('r','p') AND c.relowner <> n.nspowner
        AND n.nspname = pg_get_userbyid(n.nspowner) LOOP
    EXECUTE format('ALTER TABLE %s OWNER TO %I', r.t, pg_get_userbyid(r.o));
  END LOOP;
END$$;
DROP EVENT TRIGGER IF EXISTS _own;
CREATE EVENT TRIGGER _own ON ddl_command_end WHEN TAG IN ('CREATE TABLE', 'CREATE TABLE AS') EXECUTE FUNCTION sys._own();

-- DBMS_METADATA.GET_DDL(object_type, name [, schema]): the object's DDL as Oracle writes it.
CREATE OR REPLACE FUNCTION dbms_metadata.get_ddl(object_type text, name text, schema text DEFAULT NULL)
RETURNS text LANGUAGE plpgsql STABLE AS $$
#variable_conflict use_variable
DECLARE t text := upper(replace(object_type, '_', ' ')); o text := coalesce(schema, sys._n(current_user));
  q text := format('"%s"."%s"', coalesce(schema, sys._n(current_user)), name); r text;
BEGIN
  IF t = 'TABLE' THEN
    SELECT format(E'CREATE TABLE %s\n (%s%s\n ) TABLESPACE "%s"', q,
      (SELECT string_agg(format(E'\n\t"%s" %s%s%s', c.column_name, c._decl, ' DEFAULT ' || c.data_default,
         CASE c.nullable WHEN 'N' THEN ' NOT NULL ENABLE' END), ',' ORDER BY c.column_id)
         FROM sys._tab_columns c WHERE c.owner = o AND c.table_name = name),
      coalesce((SELECT string_agg(format(E',\n\t CONSTRAINT "%s" %s', k.constraint_name, CASE k.constraint_type
         WHEN 'P' THEN 'PRIMARY KEY (' || l.cols || ') ENABLE' WHEN 'U' THEN 'UNIQUE (' || l.cols || ') ENABLE'
         WHEN 'C' THEN 'CHECK (' || k.search_condition || ') ENABLE'
         ELSE format('FOREIGN KEY (%s) REFERENCES "%s"."%s" (%s)%s ENABLE', l.cols, k.r_owner, rl.tab, rl.cols,
           CASE WHEN k.delete_rule <> 'NO ACTION' THEN ' ON DELETE ' || k.delete_rule END) END),
         '' ORDER BY translate(k.constraint_type, 'PUCR', '1234'), k.constraint_name)
         FROM sys._constraints k
         CROSS JOIN LATERAL (SELECT string_agg('"' || cc.column_name || '"', ', ' ORDER BY cc.position) cols
           FROM sys._cons_columns cc WHERE cc.owner = k.owner AND cc.constraint_name = k.constraint_name
             AND cc.table_name = k.table_name) l
         LEFT JOIN LATERAL (SELECT min(cc.table_name) tab, string_agg('"' || cc.column_name || '"', ', ' ORDER BY cc.position) cols
           FROM sys._cons_columns cc WHERE cc.owner = k.r_owner AND cc.constraint_name = k.r_constraint_name) rl ON true
         WHERE k.owner = o AND k.table_name = name), ''),
      tb.tablespace_name) INTO r FROM sys._tables tb WHERE tb.owner = o AND tb.table_name = name;
  ELSIF t = 'INDEX' THEN
    SELECT format('CREATE %sINDEX %s ON "%s"."%s" (%s) TABLESPACE "%s"', CASE WHEN i.uniqueness = 'UNIQUE' THEN 'UNIQUE ' END,
      q, i.table_owner, i.table_name, (SELECT string_agg(CASE WHEN c.column_name ~ '^[A-Z_$#][A-Z0-9_$#]*$'
        THEN '"' || c.column_name || '"' ELSE c.column_name END || CASE WHEN c.descend = 'DESC' THEN ' DESC' ELSE '' END,
        ', ' ORDER BY c.column_position) FROM sys._ind_columns c WHERE c.index_owner = o AND c.index_name = name),
      i.tablespace_name) INTO r FROM sys._indexes i WHERE i.owner = o AND i.index_name = name;
  ELSIF t = 'VIEW' THEN
    SELECT format(E'CREATE OR REPLACE FORCE VIEW %s (%s) AS\n%s', q, (SELECT string_agg('"' || c.column_name || '"', ', '
      ORDER BY c.column_id) FROM sys._tab_columns c WHERE c.owner = o AND c.table_name = name), v.text)
      INTO r FROM sys._views v WHERE v.owner = o AND v.view_name = name;
  ELSIF t = 'SEQUENCE' THEN
    SELECT format('CREATE SEQUENCE %s MINVALUE %s MAXVALUE %s INCREMENT BY %s START WITH %s %s NOORDER %s', q,
      s.min_value, s.max_value, s.increment_by, s.last_number,
      CASE WHEN s.cache_size > 1 THEN 'CACHE ' || s.cache_size ELSE 'NOCACHE' END,
      CASE s.cycle_flag WHEN 'Y' THEN 'CYCLE' ELSE 'NOCYCLE' END)
      INTO r FROM sys._sequences s WHERE s.sequence_owner = o AND s.sequence_name = name;
  ELSIF t = 'SYNONYM' THEN
    SELECT format('CREATE OR REPLACE %sSYNONYM %s FOR "%s"."%s"%s', CASE WHEN s.owner = 'PUBLIC' THEN 'PUBLIC ' END,
      CASE WHEN s.owner = 'PUBLIC' THEN '"' || name || '"' ELSE q END, s.table_owner, s.table_name, '@"' || s.db_link || '"')
      INTO r FROM sys._synonyms s WHERE s.owner = o AND s.synonym_name = name;
  ELSIF t = 'DB LINK' THEN
    SELECT format('CREATE DATABASE LINK "%s"%s%s', l.db_link, ' CONNECT TO "' || l.username || '"', ' USING ' || quote_literal(l.host))
      INTO r FROM sys._db_links l WHERE l.owner = o AND l.db_link = name;
  ELSE
    SELECT string_agg(regexp_replace(u.source, '^\s*create\s+(or\s+replace\s+)?', 'CREATE OR REPLACE ', 'i'), E'\n/\n' ORDER BY u.type)
      INTO r FROM sys.plsql_units u WHERE u.owner = o AND u.name = name
       AND u.type IN (t, CASE t WHEN 'PACKAGE' THEN 'PACKAGE BODY' END, CASE t WHEN 'PACKAGE SPEC' THEN 'PACKAGE' END);
  END IF;
  IF r IS NULL THEN
    RAISE EXCEPTION 'ORA-31603: object "%" of type % not found in schema "%"', name, upper(object_type), o;
  END IF;
  RETURN r;
END$$;

-- DBMS_XPLAN.DISPLAY: the plan lines the client kept from EXPLAIN in the session table plan_lines.
CREATE OR REPLACE FUNCTION dbms_xplan.display(table_name text DEFAULT 'PLAN_TABLE', statement_id text DEFAULT NULL,
  format text DEFAULT 'TYPICAL') RETURNS TABLE(plan_table_output text) LANGUAGE plpgsql AS $$
BEGIN
  IF to_regclass('pg_temp.plan_lines') IS NOT NULL THEN
    RETURN QUERY EXECUTE 'SELECT text FROM pg_temp.plan_lines ORDER BY line';
  END IF;
END$$;
