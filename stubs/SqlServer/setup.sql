-- Stand-in for SQL Server's ADO.NET provider, handing on to PostgreSQL through Npgsql:
-- the T-SQL functions and operators that TSqlTranslator leaves in place.
-- Idempotent: run it again at will (psql -v ON_ERROR_STOP=1 -d DB -f setup.sql).

-- String concatenation with +  ('a' + col, col + 'b', col1 + col2; NULL + x is NULL as in SQL Server).
-- Date arithmetic with numbers: getdate() + 1, d - 7, d + 0.5 (days).
CREATE OR REPLACE FUNCTION mssql_addays(timestamp, numeric) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 + $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION mssql_subdays(timestamp, numeric) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 - $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION mssql_addays(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 + $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION mssql_subdays(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 - $2 * interval '1 day' $$;
-- bit columns become boolean; SQL Server code compares them with 0/1.
CREATE OR REPLACE FUNCTION mssql_booleq(boolean, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 = ($2 <> 0) $$;
CREATE OR REPLACE FUNCTION mssql_boolne(boolean, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 <> ($2 <> 0) $$;
CREATE OR REPLACE FUNCTION mssql_intbooleq(integer, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT ($1 <> 0) = $2 $$;
CREATE OR REPLACE FUNCTION mssql_intboolne(integer, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT ($1 <> 0) <> $2 $$;
-- A date compared with '' (the translator types that literal as text): SQL Server reads '' as 1900-01-01.
CREATE OR REPLACE FUNCTION mssql_totimestamp(text) RETURNS timestamp
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT CASE WHEN trim($1) = '' THEN timestamp '1900-01-01' ELSE $1::timestamp END $$;
-- ISNULL(x, ''): the '' takes x's type, as SQL Server converts it (the translator's mssql_blank(x)).
CREATE OR REPLACE FUNCTION mssql_blank(timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$ SELECT timestamp '1900-01-01' $$;
CREATE OR REPLACE FUNCTION mssql_blank(numeric) RETURNS numeric LANGUAGE sql IMMUTABLE AS $$ SELECT 0::numeric $$;
CREATE OR REPLACE FUNCTION mssql_blank(text) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT ''::text $$;
CREATE OR REPLACE FUNCTION mssql_tseq(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 = mssql_totimestamp($2) $$;
CREATE OR REPLACE FUNCTION mssql_tsne(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 <> mssql_totimestamp($2) $$;
CREATE OR REPLACE FUNCTION mssql_tslt(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 < mssql_totimestamp($2) $$;
CREATE OR REPLACE FUNCTION mssql_tsle(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 <= mssql_totimestamp($2) $$;
CREATE OR REPLACE FUNCTION mssql_tsgt(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 > mssql_totimestamp($2) $$;
CREATE OR REPLACE FUNCTION mssql_tsge(timestamp, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 >= mssql_totimestamp($2) $$;

DO $$
DECLARE op record;
BEGIN
  FOR op IN SELECT * FROM (VALUES
      ('+',  'text',      'text',    'textcat'),
      ('+',  'timestamp', 'integer', 'mssql_addays'),
      ('+',  'timestamp', 'numeric', 'mssql_addays'),
      ('-',  'timestamp', 'integer', 'mssql_subdays'),
      ('-',  'timestamp', 'numeric', 'mssql_subdays'),
      ('=',  'boolean',   'integer', 'mssql_booleq'),
      ('<>', 'boolean',   'integer', 'mssql_boolne'),
      ('=',  'integer',   'boolean', 'mssql_intbooleq'),
      ('<>', 'integer',   'boolean', 'mssql_intboolne'),
      ('=',  'timestamp', 'text',    'mssql_tseq'),
      ('<>', 'timestamp', 'text',    'mssql_tsne'),
      ('<',  'timestamp', 'text',    'mssql_tslt'),
      ('<=', 'timestamp', 'text',    'mssql_tsle'),
      ('>',  'timestamp', 'text',    'mssql_tsgt'),
      ('>=', 'timestamp', 'text',    'mssql_tsge')) AS t(name, l, r, fn)
  LOOP
    IF NOT EXISTS (SELECT 1 FROM pg_operator
                   WHERE oprname = op.name AND oprleft = op.l::regtype AND oprright = op.r::regtype) THEN
      EXECUTE format('CREATE OPERATOR %s (LEFTARG = %s, RIGHTARG = %s, FUNCTION = %s)', op.name, op.l, op.r, op.fn);
    END IF;
  END LOOP;
END $$;

-- Let 0/1 be stored into boolean (former bit) columns: INSERT ... VALUES (1), SET flag = 0.
-- Needs a superuser; skipped with a notice otherwise.
DO $$
BEGIN
  UPDATE pg_cast SET castcontext = 'a'
   WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype AND castcontext = 'e';
EXCEPTION WHEN insufficient_privilege THEN
  RAISE NOTICE 'not a superuser: integer -> boolean stays an explicit cast';
END $$;

-- ISNULL (the translator emits coalesce, these serve hand-written SQL).
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS $$ SELECT coalesce($1, $2) $$;

-- Dates.
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp
  LANGUAGE sql STABLE AS $$ SELECT localtimestamp $$;
CREATE OR REPLACE FUNCTION sysdatetime() RETURNS timestamp
  LANGUAGE sql STABLE AS $$ SELECT localtimestamp $$;
CREATE OR REPLACE FUNCTION getutcdate() RETURNS timestamp
  LANGUAGE sql STABLE AS $$ SELECT now() AT TIME ZONE 'UTC' $$;
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(year FROM $1)::int $$;
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(month FROM $1)::int $$;
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT extract(day FROM $1)::int $$;

-- Date part names as SQL Server spells them (the translator passes them as strings).
CREATE OR REPLACE FUNCTION mssql_datepart_name(text) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE lower($1)
    WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'year' THEN 'year'
    WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter' WHEN 'quarter' THEN 'quarter'
    WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'month' THEN 'month'
    WHEN 'dy' THEN 'dayofyear' WHEN 'y' THEN 'dayofyear' WHEN 'dayofyear' THEN 'dayofyear'
    WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'day' THEN 'day'
    WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week' WHEN 'week' THEN 'week'
    WHEN 'dw' THEN 'weekday' WHEN 'w' THEN 'weekday' WHEN 'weekday' THEN 'weekday'
    WHEN 'hh' THEN 'hour' WHEN 'hour' THEN 'hour'
    WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute' WHEN 'minute' THEN 'minute'
    WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'second' THEN 'second'
    WHEN 'ms' THEN 'millisecond' WHEN 'millisecond' THEN 'millisecond'
  END $$;

CREATE OR REPLACE FUNCTION dateadd(part text, n numeric, d timestamp) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE mssql_datepart_name(part)
    WHEN 'year' THEN d + trunc(n)::int * interval '1 year'
    WHEN 'quarter' THEN d + trunc(n)::int * interval '3 months'
    WHEN 'month' THEN d + trunc(n)::int * interval '1 month'
    WHEN 'week' THEN d + trunc(n)::int * interval '7 days'
    WHEN 'hour' THEN d + trunc(n)::int * interval '1 hour'
    WHEN 'minute' THEN d + trunc(n)::int * interval '1 minute'
    WHEN 'second' THEN d + trunc(n)::int * interval '1 second'
    WHEN 'millisecond' THEN d + trunc(n)::int * interval '1 millisecond'
    ELSE d + trunc(n)::int * interval '1 day'   -- day, dayofyear, weekday
  END $$;

-- DATEDIFF counts the boundaries crossed, like SQL Server (weeks start on Sunday).
CREATE OR REPLACE FUNCTION datediff(part text, a timestamp, b timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE mssql_datepart_name(part)
    WHEN 'year' THEN extract(year FROM b)::int - extract(year FROM a)::int
    WHEN 'quarter' THEN (extract(year FROM b)::int - extract(year FROM a)::int) * 4
                        + extract(quarter FROM b)::int - extract(quarter FROM a)::int
    WHEN 'month' THEN (extract(year FROM b)::int - extract(year FROM a)::int) * 12
                      + extract(month FROM b)::int - extract(month FROM a)::int
    WHEN 'week' THEN ((b::date - extract(dow FROM b)::int) - (a::date - extract(dow FROM a)::int)) / 7
    WHEN 'hour' THEN (extract(epoch FROM date_trunc('hour', b) - date_trunc('hour', a)) / 3600)::int
    WHEN 'minute' THEN (extract(epoch FROM date_trunc('minute', b) - date_trunc('minute', a)) / 60)::int
    WHEN 'second' THEN extract(epoch FROM date_trunc('second', b) - date_trunc('second', a))::int
    WHEN 'millisecond' THEN (extract(epoch FROM date_trunc('milliseconds', b) - date_trunc('milliseconds', a)) * 1000)::int
    ELSE b::date - a::date
  END $$;

CREATE OR REPLACE FUNCTION datepart(part text, d timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE mssql_datepart_name(part)
    WHEN 'dayofyear' THEN extract(doy FROM d)::int
    WHEN 'weekday' THEN extract(dow FROM d)::int + 1          -- Sunday = 1
    WHEN 'week' THEN extract(week FROM d + interval '1 day')::int
    WHEN 'millisecond' THEN (extract(milliseconds FROM d)::int) % 1000
    ELSE date_part(mssql_datepart_name(part), d)::int
  END $$;

CREATE OR REPLACE FUNCTION datename(part text, d timestamp) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE mssql_datepart_name(part)
    WHEN 'month' THEN to_char(d, 'FMMonth')
    WHEN 'weekday' THEN to_char(d, 'FMDay')
    ELSE datepart(part, d)::text
  END $$;

-- CONVERT(varchar, x, style) and CONVERT(datetime, 'text', style).
CREATE OR REPLACE FUNCTION mssql_datestyle(style integer) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE style
    WHEN 1 THEN 'MM/DD/YY' WHEN 101 THEN 'MM/DD/YYYY'
    WHEN 2 THEN 'YY.MM.DD' WHEN 102 THEN 'YYYY.MM.DD'
    WHEN 3 THEN 'DD/MM/YY' WHEN 103 THEN 'DD/MM/YYYY'
    WHEN 4 THEN 'DD.MM.YY' WHEN 104 THEN 'DD.MM.YYYY'
    WHEN 5 THEN 'DD-MM-YY' WHEN 105 THEN 'DD-MM-YYYY'
    WHEN 6 THEN 'DD Mon YY' WHEN 106 THEN 'DD Mon YYYY'
    WHEN 7 THEN 'Mon DD, YY' WHEN 107 THEN 'Mon DD, YYYY'
    WHEN 8 THEN 'HH24:MI:SS' WHEN 108 THEN 'HH24:MI:SS'
    WHEN 10 THEN 'MM-DD-YY' WHEN 110 THEN 'MM-DD-YYYY'
    WHEN 11 THEN 'YY/MM/DD' WHEN 111 THEN 'YYYY/MM/DD'
    WHEN 12 THEN 'YYMMDD' WHEN 112 THEN 'YYYYMMDD'
    WHEN 14 THEN 'HH24:MI:SS:MS' WHEN 114 THEN 'HH24:MI:SS:MS'
    WHEN 20 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 120 THEN 'YYYY-MM-DD HH24:MI:SS'
    WHEN 21 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 121 THEN 'YYYY-MM-DD HH24:MI:SS.MS'
    WHEN 23 THEN 'YYYY-MM-DD'
    WHEN 126 THEN 'YYYY-MM-DD"T"HH24:MI:SS.MS'
    ELSE 'Mon DD YYYY HH12:MIAM'
  END $$;
CREATE OR REPLACE FUNCTION mssql_format(d timestamp, style integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$ SELECT to_char(d, mssql_datestyle(style)) $$;
CREATE OR REPLACE FUNCTION mssql_format(x numeric, style integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN style = 1 THEN to_char(x, 'FM999,999,999,999,990.00') ELSE x::text END $$;
CREATE OR REPLACE FUNCTION mssql_format(x text, style integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$ SELECT x $$;
CREATE OR REPLACE FUNCTION mssql_todate(x text, style integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN x IS NULL OR btrim(x) = '' THEN NULL
              WHEN style IN (8, 108, 14, 114) THEN ('1900-01-01 ' || x)::timestamp
              WHEN style IN (20, 120, 21, 121, 23, 126, 12, 112) THEN x::timestamp
              WHEN length(btrim(x)) > 10 THEN to_timestamp(x, mssql_datestyle(style) || ' HH24:MI:SS')::timestamp
              ELSE to_timestamp(x, mssql_datestyle(style))::timestamp END $$;
CREATE OR REPLACE FUNCTION mssql_todate(x timestamp, style integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$ SELECT x $$;

-- Strings.
CREATE OR REPLACE FUNCTION len(text) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length(rtrim($1)) $$;
CREATE OR REPLACE FUNCTION len(numeric) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length($1::text) $$;
CREATE OR REPLACE FUNCTION datalength(text) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT octet_length($1) $$;
CREATE OR REPLACE FUNCTION datalength(bytea) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT octet_length($1) $$;
CREATE OR REPLACE FUNCTION charindex(needle text, haystack text) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT strpos(lower(haystack) COLLATE "C", lower(needle)) $$;
CREATE OR REPLACE FUNCTION charindex(needle text, haystack text, start integer) RETURNS integer
  LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE WHEN charindex(needle, substr(haystack, greatest(start, 1))) = 0 THEN 0
              ELSE charindex(needle, substr(haystack, greatest(start, 1))) + greatest(start, 1) - 1 END $$;
-- REPLACE finds its text without case, as SQL Server's default collation does (PostgreSQL's replace refuses the collation ci).
CREATE OR REPLACE FUNCTION mssql_replace(s text, find text, repl text) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE WHEN find = '' THEN s
              ELSE regexp_replace(s COLLATE "C", regexp_replace(find COLLATE "C", '([.^$*+?()\[\]{}|\\-])', '\\\1', 'g'),
                                  replace(repl COLLATE "C", '\', '\\'), 'gi') END $$;
CREATE OR REPLACE FUNCTION space(n integer) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT repeat(' ', n) $$;
CREATE OR REPLACE FUNCTION replicate(s text, n integer) RETURNS text
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT repeat(s, n) $$;
CREATE OR REPLACE FUNCTION stuff(s text, start integer, len integer, ins text) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$ SELECT overlay(s placing coalesce(ins, '') from start for len) $$;
CREATE OR REPLACE FUNCTION str(x numeric, width integer DEFAULT 10, decimals integer DEFAULT 0) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN length(round(x, decimals)::text) > width THEN repeat('*', width)
              ELSE lpad(round(x, decimals)::text, width) END $$;
CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION isnumeric(numeric) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN $1 IS NULL THEN 0 ELSE 1 END $$;

-- OBJECT_ID('table') IS NULL / IS NOT NULL.
CREATE OR REPLACE FUNCTION object_id(name text) RETURNS integer
  LANGUAGE sql STABLE STRICT AS $$ SELECT to_regclass(lower(replace(replace(replace(name, 'dbo.', ''), '[', ''), ']', '')))::oid::int $$;
CREATE OR REPLACE FUNCTION object_id(name text, kind text) RETURNS integer
  LANGUAGE sql STABLE STRICT AS $$ SELECT object_id(name) $$;
-- sys.columns, as code asks whether a table has a column: SELECT 1 FROM sys.columns WHERE Name = 'col' AND Object_ID = Object_ID('table').
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.columns AS
  SELECT a.attname::text AS name, a.attrelid::int AS object_id FROM pg_attribute a WHERE a.attnum > 0 AND NOT a.attisdropped;
GRANT USAGE ON SCHEMA sys TO PUBLIC;
GRANT SELECT ON sys.columns TO PUBLIC;

-- Numbers.
CREATE OR REPLACE FUNCTION round(double precision, integer) RETURNS double precision
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT round($1::numeric, $2)::double precision $$;
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END $$;
CREATE OR REPLACE FUNCTION square(double precision) RETURNS double precision
  LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 * $1 $$;

-- Text compared as SQL Server's default collation compares it: without case. Every text column of a table made
-- (by the schema or by the program: CREATE TABLE, SELECT INTO, ALTER TABLE ADD) takes the collation ci.
-- PostgreSQL refuses LIKE and substring searches on it: the translator gives LIKE's pattern the collation "C"
-- (ILIKE, so still without case), charindex above does the same.
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_collation WHERE collname = 'ci') THEN
    CREATE COLLATION ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);
  END IF;
END $$;
CREATE OR REPLACE FUNCTION mssql_ci_columns() RETURNS event_trigger LANGUAGE plpgsql AS $$
DECLARE c record;
BEGIN
  FOR c IN SELECT DISTINCT a.attrelid::regclass AS tab, a.attname, format_type(a.atttypid, a.atttypmod) AS typ
             FROM pg_event_trigger_ddl_commands() d
             JOIN pg_class r ON r.oid = d.objid AND r.relkind IN ('r', 'p')
             JOIN pg_attribute a ON a.attrelid = r.oid AND a.attnum > 0 AND NOT a.attisdropped
            WHERE d.object_type = 'table' AND a.atttypid IN ('text'::regtype, 'varchar'::regtype, 'bpchar'::regtype)
              AND a.attcollation = 'default'::regcollation LOOP
    EXECUTE format('ALTER TABLE %s ALTER COLUMN %I TYPE %s COLLATE ci', c.tab, c.attname, c.typ);
  END LOOP;
END $$;
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_event_trigger WHERE evtname = 'mssql_ci_columns') THEN
    CREATE EVENT TRIGGER mssql_ci_columns ON ddl_command_end
      WHEN TAG IN ('CREATE TABLE', 'CREATE TABLE AS', 'SELECT INTO', 'ALTER TABLE') EXECUTE FUNCTION mssql_ci_columns();
  END IF;
EXCEPTION WHEN insufficient_privilege THEN
  RAISE NOTICE 'not a superuser: text columns keep the database collation';
END $$;
