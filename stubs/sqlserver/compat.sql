-- Stand-in for Microsoft SQL Server: schema "compat" with the T-SQL helper functions, operators and casts used by every database.
SET check_function_bodies = off;
CREATE SCHEMA compat;
CREATE TABLE compat.spelling (lname text PRIMARY KEY, canonical text NOT NULL);
CREATE COLLATION compat.ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);

-- string + string
CREATE FUNCTION compat.textplus(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
CREATE OPERATOR compat.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.textplus);

-- bit columns are boolean: compare them with integers (bit_column=1), assign integers to them
CREATE FUNCTION compat.bool_eq_int(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE OPERATOR compat.= (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = compat.bool_eq_int);
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;

-- DATEDIFF: the program uses only the date part second
CREATE FUNCTION compat.datediff(part text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE part WHEN 'second' THEN (extract(epoch FROM date_trunc('second', b)) - extract(epoch FROM date_trunc('second', a)))::int END $$;

-- server and database information
CREATE FUNCTION compat.sqlversion() RETURNS text LANGUAGE sql STABLE AS $$
  SELECT 'Microsoft SQL Server 2019 (stand-in) - 15.0.2000.5 (X64)' || chr(10) || chr(9) || 'Copyright (C) 2019 Microsoft Corporation'
    || chr(10) || chr(9) || 'Developer Edition (64-bit) on Linux (' || version() || ')' $$;
CREATE FUNCTION compat.serverproperty(text) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT CASE lower($1) WHEN 'productversion' THEN '15.0.2000.5' WHEN 'productlevel' THEN 'RTM' WHEN 'edition' THEN 'Developer Edition (64-bit)' END $$;
CREATE FUNCTION compat.db_id(text) RETURNS integer LANGUAGE sql STABLE AS 'SELECT dbid FROM master.sysdatabases WHERE name = $1';
-- DATABASEPROPERTYEX(name, 'Status') and (name, 'IsAutoClose')
CREATE FUNCTION compat.databasepropertyex(text, text) RETURNS text LANGUAGE sql STABLE AS $$SELECT CASE WHEN lower($2) = 'status' THEN 'ONLINE' END$$;
CREATE FUNCTION compat.databasepropertyex_int(text, text) RETURNS integer LANGUAGE sql STABLE AS $$SELECT CASE WHEN lower($2) = 'isautoclose' THEN 0 END$$;
