-- Stand-in for Microsoft SQL Server: schema "compat" with the T-SQL helper functions, operators and casts used by every database.
SET check_function_bodies = off;
CREATE SCHEMA compat;
CREATE TABLE compat.spelling (lname text PRIMARY KEY, canonical text NOT NULL);
CREATE COLLATION compat.ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);

-- string + string
CREATE FUNCTION compat.textplus(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
CREATE OPERATOR compat.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.textplus);

-- bit columns are boolean: compare them with integers, assign integers to them
CREATE FUNCTION compat.bool_eq_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE FUNCTION compat.bool_ne_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE FUNCTION compat.int_eq_bool(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) = $2';
CREATE FUNCTION compat.int_ne_bool(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) <> $2';
CREATE OPERATOR compat.= (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = compat.bool_eq_int);
CREATE OPERATOR compat.<> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = compat.bool_ne_int);
CREATE OPERATOR compat.= (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = compat.int_eq_bool);
CREATE OPERATOR compat.<> (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = compat.int_ne_bool);
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
CREATE FUNCTION compat.int8_bool(bigint) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> 0';
CREATE CAST (bigint AS boolean) WITH FUNCTION compat.int8_bool(bigint) AS ASSIGNMENT;

-- date functions
CREATE FUNCTION compat.getdate() RETURNS timestamp LANGUAGE sql VOLATILE AS 'SELECT clock_timestamp()::timestamp';
CREATE FUNCTION compat.datepart_key(text) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE lower($1) WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter'
    WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'dy' THEN 'dayofyear' WHEN 'y' THEN 'dayofyear'
    WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week' WHEN 'dw' THEN 'weekday' WHEN 'hh' THEN 'hour' WHEN 'mi' THEN 'minute' WHEN 'n' THEN 'minute'
    WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'ms' THEN 'millisecond' ELSE lower($1) END $$;
CREATE FUNCTION compat.datediff(part text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE compat.datepart_key(part)
    WHEN 'year' THEN (extract(year FROM b) - extract(year FROM a))::int
    WHEN 'quarter' THEN ((extract(year FROM b) - extract(year FROM a)) * 4 + extract(quarter FROM b) - extract(quarter FROM a))::int
    WHEN 'month' THEN ((extract(year FROM b) - extract(year FROM a)) * 12 + extract(month FROM b) - extract(month FROM a))::int
    WHEN 'day' THEN (b::date - a::date)
    WHEN 'dayofyear' THEN (b::date - a::date)
    WHEN 'week' THEN ((b::date - extract(dow FROM b)::int) - (a::date - extract(dow FROM a)::int)) / 7
    WHEN 'hour' THEN ((extract(epoch FROM date_trunc('hour', b)) - extract(epoch FROM date_trunc('hour', a))) / 3600)::int
    WHEN 'minute' THEN ((extract(epoch FROM date_trunc('minute', b)) - extract(epoch FROM date_trunc('minute', a))) / 60)::int
    WHEN 'second' THEN (extract(epoch FROM date_trunc('second', b)) - extract(epoch FROM date_trunc('second', a)))::int
    WHEN 'millisecond' THEN (extract(epoch FROM date_trunc('milliseconds', b)) * 1000 - extract(epoch FROM date_trunc('milliseconds', a)) * 1000)::int
  END $$;
CREATE FUNCTION compat.dateadd(part text, n integer, d timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS $$
  SELECT d + n * CASE compat.datepart_key(part) WHEN 'year' THEN interval '1 year' WHEN 'quarter' THEN interval '3 months'
    WHEN 'month' THEN interval '1 month' WHEN 'week' THEN interval '7 days' WHEN 'hour' THEN interval '1 hour'
    WHEN 'minute' THEN interval '1 minute' WHEN 'second' THEN interval '1 second' WHEN 'millisecond' THEN interval '1 millisecond'
    ELSE interval '1 day' END $$;
CREATE FUNCTION compat.datepart(part text, d timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE compat.datepart_key(part) WHEN 'weekday' THEN extract(dow FROM d)::int + 1 WHEN 'dayofyear' THEN extract(doy FROM d)::int
    WHEN 'millisecond' THEN (extract(milliseconds FROM d)::int % 1000) ELSE date_part(compat.datepart_key(part), d)::int END $$;
CREATE FUNCTION compat.datename(part text, d timestamp) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE compat.datepart_key(part) WHEN 'month' THEN trim(to_char(d, 'Month')) WHEN 'weekday' THEN trim(to_char(d, 'Day'))
    ELSE compat.datepart(part, d)::text END $$;
CREATE FUNCTION compat.year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::int';
CREATE FUNCTION compat.month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::int';
CREATE FUNCTION compat.day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::int';

-- misc T-SQL functions
CREATE FUNCTION compat.space(integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT repeat('' '', $1)';
CREATE FUNCTION compat.replicate(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT repeat($1, $2)';
CREATE FUNCTION compat.round(double precision, integer) RETURNS double precision LANGUAGE sql IMMUTABLE AS 'SELECT round($1::numeric, $2)::double precision';
CREATE FUNCTION compat.isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)\s*$' THEN 1 ELSE 0 END$$;

-- server, session and database information
CREATE FUNCTION compat.sqlversion() RETURNS text LANGUAGE sql STABLE AS $$
  SELECT 'Microsoft SQL Server 2019 (stand-in) - 15.0.2000.5 (X64)' || chr(10) || chr(9) || 'Copyright (C) 2019 Microsoft Corporation'
    || chr(10) || chr(9) || 'Developer Edition (64-bit) on Linux (' || version() || ')' $$;
CREATE FUNCTION compat.serverproperty(text) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT CASE lower($1) WHEN 'productversion' THEN '15.0.2000.5' WHEN 'productlevel' THEN 'RTM'
    WHEN 'edition' THEN 'Developer Edition (64-bit)' WHEN 'engineedition' THEN '3' WHEN 'servername' THEN 'SQLSTUB'
    WHEN 'machinename' THEN 'SQLSTUB' WHEN 'collation' THEN 'Polish_CI_AS' WHEN 'isintegratedsecurityonly' THEN '0' END $$;
CREATE FUNCTION compat.db_id(text) RETURNS integer LANGUAGE sql STABLE AS 'SELECT dbid FROM master.sysdatabases WHERE name = $1';
CREATE FUNCTION compat.db_id() RETURNS integer LANGUAGE sql STABLE AS $$SELECT compat.db_id(current_setting('sqlstub.db', true))$$;
CREATE FUNCTION compat.db_name() RETURNS text LANGUAGE sql STABLE AS $$SELECT current_setting('sqlstub.db', true)$$;
CREATE FUNCTION compat.db_name(integer) RETURNS text LANGUAGE sql STABLE AS 'SELECT name::text FROM master.sysdatabases WHERE dbid = $1';
CREATE FUNCTION compat.host_name() RETURNS text LANGUAGE sql STABLE AS $$SELECT current_setting('sqlstub.host', true)$$;
CREATE FUNCTION compat.app_name() RETURNS text LANGUAGE sql STABLE AS $$SELECT current_setting('sqlstub.app', true)$$;
CREATE FUNCTION compat.suser_sname() RETURNS text LANGUAGE sql STABLE AS $$SELECT current_setting('sqlstub.login', true)$$;
CREATE FUNCTION compat.user_name() RETURNS text LANGUAGE sql STABLE AS $$SELECT 'dbo'::text$$;
CREATE FUNCTION compat.object_id(text) RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT to_regclass(lower(regexp_replace(replace(replace($1, '[', ''), ']', ''), '^(.*\.)?dbo\.', '')))::oid::integer $$;
CREATE FUNCTION compat.databasepropertyex(text, text) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN NOT EXISTS (SELECT 1 FROM master.sysdatabases WHERE name = $1) THEN NULL
    WHEN lower($2) = 'status' THEN 'ONLINE' WHEN lower($2) = 'collation' THEN 'Polish_CI_AS' WHEN lower($2) = 'recovery' THEN 'SIMPLE'
    WHEN lower($2) = 'updateability' THEN 'READ_WRITE' WHEN lower($2) = 'useraccess' THEN 'MULTI_USER' END $$;
CREATE FUNCTION compat.databasepropertyex_int(text, text) RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN EXISTS (SELECT 1 FROM master.sysdatabases WHERE name = $1) THEN 0 END $$;
