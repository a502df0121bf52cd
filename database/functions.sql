-- SQL Server functions and operators that the programs' SQL uses, written for PostgreSQL 15, which
-- stands in for SQL Server (see stubs/SULibrary/modSUSQLAdaptacao.vb for what the data layer
-- rewrites in the text itself). Every statement can run again (CREATE OR REPLACE / IF NOT EXISTS).

-- ISNULL(x, y): y when x is NULL.
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
-- SQL Server's ISNULL takes the type of x: a text column with a number (ISNULL(NFE.NR_NFE, 0))
-- gives text, a date with a number (COALESCE(dtBloqueio, 0), which the data layer hands here) a
-- date, the number counting days from 1900-01-01 as SQL Server converts it.
CREATE OR REPLACE FUNCTION isnull(varchar, integer) RETURNS varchar
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2::varchar)';
CREATE OR REPLACE FUNCTION isnull(varchar, varchar) RETURNS varchar
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION isnull(timestamp, integer) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$SELECT coalesce($1, timestamp '1900-01-01' + make_interval(days => $2))$$;

-- IIF(condition, a, b) (SQL Server 2012, Access IIf).
CREATE OR REPLACE FUNCTION iif(boolean, anycompatible, anycompatible) RETURNS anycompatible
  LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN $2 ELSE $3 END';
-- Text results, as literals and text columns give them (IIF(x = 'O', 'Obras e Serviços', dsAlmoxarifado)):
-- text, never cast to a number.
CREATE OR REPLACE FUNCTION iif(boolean, text, text) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN $2 ELSE $3 END';
CREATE OR REPLACE FUNCTION iif(boolean, varchar, varchar) RETURNS varchar
  LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN $2 ELSE $3 END';
-- Access's IIf mixing a number and a text column (a Variant there: Val(IIF(dsValor = '', 0, dsValor))):
-- the text, for Val. Declared on varchar so that text literals never choose it.
DROP FUNCTION IF EXISTS iif(boolean, integer, text);
DROP FUNCTION IF EXISTS iif(boolean, text, integer);
CREATE OR REPLACE FUNCTION iif(boolean, integer, varchar) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN $2::text ELSE $3 END';

-- Access's CStr(x).
CREATE OR REPLACE FUNCTION cstr(anyelement) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT $1::text';

-- Access's Val(x): the number the text begins with (blanks skipped), 0 when none.
CREATE OR REPLACE FUNCTION val(text) RETURNS numeric
  LANGUAGE sql IMMUTABLE AS $$SELECT coalesce(substring(replace(ltrim($1), ' ', '') from '^[+-]?(?:[0-9]+\.?[0-9]*|\.[0-9]+)')::numeric, 0)$$;
CREATE OR REPLACE FUNCTION val(numeric) RETURNS numeric
  LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, 0)';

-- Access's Mid(text, start, length).
CREATE OR REPLACE FUNCTION mid(text, integer, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT substr($1, $2, $3)';

-- GETDATE(): now, without time zone, as SQL Server's datetime.
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp
  LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)::timestamp';

-- YEAR/MONTH/DAY(date).
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::integer';
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::integer';
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::integer';

-- LEN(x): length without trailing blanks, of text or of a number written as text.
CREATE OR REPLACE FUNCTION len(text) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';
CREATE OR REPLACE FUNCTION len(numeric) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT length($1::text)';

-- REPLICATE(text, n).
CREATE OR REPLACE FUNCTION replicate(text, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT repeat($1, greatest($2, 0))';

-- LTRIM/RTRIM/LEFT/RIGHT of a number, which SQL Server turns into text first.
CREATE OR REPLACE FUNCTION ltrim(numeric) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT ltrim($1::text)';
CREATE OR REPLACE FUNCTION rtrim(numeric) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT rtrim($1::text)';
CREATE OR REPLACE FUNCTION "left"(numeric, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT "left"($1::text, $2)';
CREATE OR REPLACE FUNCTION "right"(numeric, integer) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT "right"($1::text, $2)';

-- CHARINDEX(what, text [, start]).
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer
  LANGUAGE sql IMMUTABLE AS 'SELECT strpos($2, $1)';
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer
  LANGUAGE sql IMMUTABLE AS
  'SELECT CASE WHEN strpos(substr($2, greatest($3, 1)), $1) = 0 THEN 0 ELSE strpos(substr($2, greatest($3, 1)), $1) + greatest($3, 1) - 1 END';

-- ROUND(float, n): PostgreSQL rounds only numeric to n places.
CREATE OR REPLACE FUNCTION round(double precision, integer) RETURNS numeric
  LANGUAGE sql IMMUTABLE AS 'SELECT round($1::numeric, $2)';
-- ROUND(x, n, f): a third argument other than 0 truncates; the places beyond the value's own
-- are not kept (ROUND(x, 28, 1) stays readable as a .NET Decimal).
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric
  LANGUAGE sql IMMUTABLE AS 'SELECT trim_scale(CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END)';

-- text + text: SQL Server's string concatenation.
CREATE OR REPLACE FUNCTION sulib_concatena(text, text) RETURNS text
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+'
                 AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
    CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = sulib_concatena);
  END IF;
END $$;

-- DATEADD / DATEDIFF / DATEPART with SQL Server's datepart names (the data layer passes the
-- datepart as text: DATEADD(dd, 1, x) -> dateadd('dd', 1, x)).
CREATE OR REPLACE FUNCTION sulib_parte(text) RETURNS text
  LANGUAGE sql IMMUTABLE AS $$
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
    ELSE lower($1) END $$;

CREATE OR REPLACE FUNCTION dateadd(text, numeric, timestamp) RETURNS timestamp
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE sulib_parte($1)
    WHEN 'year' THEN $3 + make_interval(years => $2::integer)
    WHEN 'quarter' THEN $3 + make_interval(months => 3 * $2::integer)
    WHEN 'month' THEN $3 + make_interval(months => $2::integer)
    WHEN 'week' THEN $3 + make_interval(weeks => $2::integer)
    WHEN 'hour' THEN $3 + make_interval(hours => $2::integer)
    WHEN 'minute' THEN $3 + make_interval(mins => $2::integer)
    WHEN 'second' THEN $3 + make_interval(secs => $2::double precision)
    ELSE $3 + make_interval(days => $2::integer) END $$;

-- DATEDIFF counts the boundaries of the datepart crossed from $2 to $3, as SQL Server does.
CREATE OR REPLACE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE sulib_parte($1)
    WHEN 'year' THEN (extract(year FROM $3) - extract(year FROM $2))::integer
    WHEN 'quarter' THEN ((extract(year FROM $3) - extract(year FROM $2)) * 4
                         + extract(quarter FROM $3) - extract(quarter FROM $2))::integer
    WHEN 'month' THEN ((extract(year FROM $3) - extract(year FROM $2)) * 12
                       + extract(month FROM $3) - extract(month FROM $2))::integer
    WHEN 'week' THEN ((date_trunc('day', $3)::date - extract(dow FROM $3)::integer)
                      - (date_trunc('day', $2)::date - extract(dow FROM $2)::integer)) / 7
    WHEN 'hour' THEN (extract(epoch FROM date_trunc('hour', $3) - date_trunc('hour', $2)) / 3600)::integer
    WHEN 'minute' THEN (extract(epoch FROM date_trunc('minute', $3) - date_trunc('minute', $2)) / 60)::integer
    WHEN 'second' THEN extract(epoch FROM date_trunc('second', $3) - date_trunc('second', $2))::integer
    ELSE ($3::date - $2::date) END $$;

CREATE OR REPLACE FUNCTION datepart(text, timestamp) RETURNS integer
  LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE sulib_parte($1)
    WHEN 'dayofyear' THEN extract(doy FROM $2)::integer
    WHEN 'weekday' THEN extract(dow FROM $2)::integer + 1
    ELSE date_part(sulib_parte($1), $2)::integer END $$;

-- sysobjects: the programs ask it whether a table (xtype/type 'U'), view ('V') or stored
-- procedure ('P') exists, and how old a table is (crdate). Names compare without regard to case,
-- as SQL Server's do (citext, which LIKE/ILIKE also read). PostgreSQL keeps no creation time:
-- crdate is the last write of the table's file (a table written today counts as today's).
CREATE EXTENSION IF NOT EXISTS citext;
DROP VIEW IF EXISTS sysobjects;
CREATE VIEW sysobjects AS
  SELECT c.oid::integer AS id, c.relname::citext AS name,
         CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END::char(2) AS xtype,
         CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END::char(2) AS type,
         CASE WHEN c.relkind = 'r' THEN (pg_stat_file(pg_relation_filepath(c.oid), true)).modification END::timestamp AS crdate
    FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
   WHERE c.relkind IN ('r', 'v', 'p') AND n.nspname NOT IN ('pg_catalog', 'information_schema')
  UNION ALL
  SELECT p.oid::integer, p.proname::citext, 'P'::char(2), 'P'::char(2), NULL::timestamp
    FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
   WHERE p.prokind = 'p' AND n.nspname NOT IN ('pg_catalog', 'information_schema');

-- SQL Server's INFORMATION_SCHEMA (the data layer reads INFORMATION_SCHEMA.X as sulib_information_schema.X):
-- the connected database's own tables, i.e. the first schema of its search path (CMVELHO.INI's
-- connection has its own), names compared without regard to case.
CREATE SCHEMA IF NOT EXISTS sulib_information_schema;
DROP VIEW IF EXISTS sulib_information_schema.tables, sulib_information_schema.columns;
CREATE VIEW sulib_information_schema.tables AS
  SELECT table_catalog, table_schema, table_name::citext AS table_name, table_type
    FROM information_schema.tables WHERE table_schema = current_schema();
CREATE VIEW sulib_information_schema.columns AS
  SELECT table_catalog, table_schema, table_name::citext AS table_name, column_name, ordinal_position,
         column_default, is_nullable, data_type, character_maximum_length, numeric_precision, numeric_scale
    FROM information_schema.columns WHERE table_schema = current_schema();

-- Text compared with a number: SQL Server converts the text to the number
-- (right(mesAnoSaldo, 4) <= 2026, ParametrosGerais.dsValor = cdAlmoxarifado). Text that is no
-- number matches nothing.
CREATE OR REPLACE FUNCTION sulib_numero(text) RETURNS numeric
  LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN $1 ~ '^\s*[-+]?([0-9]+\.?[0-9]*|\.[0-9]+)\s*$' THEN trim($1)::numeric END$$;
DO $$
DECLARE o record;
BEGIN
  FOR o IN SELECT * FROM (VALUES ('=', 'eq'), ('<>', 'ne'), ('<', 'lt'), ('<=', 'le'), ('>', 'gt'), ('>=', 'ge')) AS v(op, nome) LOOP
    EXECUTE format('CREATE OR REPLACE FUNCTION sulib_texto_%s_numero(text, numeric) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', o.nome, 'SELECT sulib_numero($1) ' || o.op || ' $2');
    EXECUTE format('CREATE OR REPLACE FUNCTION sulib_numero_%s_texto(numeric, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', o.nome, 'SELECT $1 ' || o.op || ' sulib_numero($2)');
    IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = o.op AND oprleft = 'text'::regtype AND oprright = 'numeric'::regtype) THEN
      EXECUTE format('CREATE OPERATOR %s (LEFTARG = text, RIGHTARG = numeric, FUNCTION = sulib_texto_%s_numero)', o.op, o.nome);
    END IF;
    IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = o.op AND oprleft = 'numeric'::regtype AND oprright = 'text'::regtype) THEN
      EXECUTE format('CREATE OPERATOR %s (LEFTARG = numeric, RIGHTARG = text, FUNCTION = sulib_numero_%s_texto)', o.op, o.nome);
    END IF;
  END LOOP;
END $$;

-- A date compared with a number (CASE COALESCE(dtBloqueio, 0) WHEN 0): the number as SQL Server
-- converts it to a date, days from 1900-01-01.
CREATE OR REPLACE FUNCTION sulib_data_eq_numero(timestamp, integer) RETURNS boolean
  LANGUAGE sql IMMUTABLE AS $$SELECT $1 = timestamp '1900-01-01' + make_interval(days => $2)$$;
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '=' AND oprleft = 'timestamp'::regtype AND oprright = 'integer'::regtype) THEN
    CREATE OPERATOR = (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = sulib_data_eq_numero);
  END IF;
END $$;

-- Access's True and False written into a yes/no column (NotaFiscal.inDoacao = True) and compared
-- with it: -1 and 0, as the column holds them.
CREATE OR REPLACE FUNCTION sulib_sim_nao(boolean) RETURNS smallint
  LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN -1 ELSE 0 END::smallint';
CREATE OR REPLACE FUNCTION sulib_sim_nao_eq(smallint, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 = sulib_sim_nao($2)';
CREATE OR REPLACE FUNCTION sulib_sim_nao_ne(smallint, boolean) RETURNS boolean
  LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> sulib_sim_nao($2)';
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_cast WHERE castsource = 'boolean'::regtype AND casttarget = 'smallint'::regtype) THEN
    CREATE CAST (boolean AS smallint) WITH FUNCTION sulib_sim_nao(boolean) AS ASSIGNMENT;
  END IF;
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '=' AND oprleft = 'smallint'::regtype AND oprright = 'boolean'::regtype) THEN
    CREATE OPERATOR = (LEFTARG = smallint, RIGHTARG = boolean, FUNCTION = sulib_sim_nao_eq);
  END IF;
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '<>' AND oprleft = 'smallint'::regtype AND oprright = 'boolean'::regtype) THEN
    CREATE OPERATOR <> (LEFTARG = smallint, RIGHTARG = boolean, FUNCTION = sulib_sim_nao_ne);
  END IF;
END $$;

-- A date written as text into a date column (DT_PROCESSAMENTO = CONVERT(VARCHAR(10), GETDATE(), 110),
-- or a text parameter): read as SQL Server reads it (the connection's DateStyle is MDY).
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_cast WHERE castsource = 'text'::regtype AND casttarget = 'timestamp'::regtype) THEN
    CREATE CAST (text AS timestamp) WITH INOUT AS ASSIGNMENT;
  END IF;
  IF NOT EXISTS (SELECT 1 FROM pg_cast WHERE castsource = 'varchar'::regtype AND casttarget = 'timestamp'::regtype) THEN
    CREATE CAST (varchar AS timestamp) WITH INOUT AS ASSIGNMENT;
  END IF;
END $$;

-- SQL Server Agent (msdb), which is not here: it is never running and holds no job. The
-- Agendamento de Recálculo screen reads its jobs, schedules and history (none) and asks which
-- jobs run now (sp_help_job: none).
CREATE SCHEMA IF NOT EXISTS msdb;
CREATE TABLE IF NOT EXISTS msdb.sysjobs (job_id uuid PRIMARY KEY, name varchar(128));
CREATE TABLE IF NOT EXISTS msdb.sysjobschedules (schedule_id integer, job_id uuid);
CREATE TABLE IF NOT EXISTS msdb.sysschedules (schedule_id integer PRIMARY KEY, freq_type integer, freq_interval integer, active_start_time integer);
CREATE TABLE IF NOT EXISTS msdb.sysjobhistory (job_id uuid, run_date integer, run_time integer, message varchar(4000));
CREATE OR REPLACE PROCEDURE msdb.sp_help_job(execution_status integer DEFAULT NULL)
  LANGUAGE sql AS 'SELECT 1 WHERE false';
