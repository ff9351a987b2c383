-- Stand-in for Microsoft SQL Server: the master database (schema "master"): database list and live sessions.
CREATE SCHEMA master;
CREATE TABLE master.sysdatabases (name varchar(128) COLLATE compat.ci PRIMARY KEY, dbid integer NOT NULL UNIQUE);
INSERT INTO master.sysdatabases (name, dbid) VALUES ('master', 1), ('GT_FIRMA', 5), ('GT_WZOR', 6);
-- one row per open TDS session, kept by the stand-in
CREATE TABLE master.sysprocesses (spid integer PRIMARY KEY, dbid integer, hostname varchar(128), program_name varchar(128),
  hostprocess integer, loginame varchar(128), login_time timestamp, last_batch timestamp,
  status varchar(30) DEFAULT 'sleeping', cmd varchar(30) DEFAULT 'AWAITING COMMAND', blocked integer DEFAULT 0);
CREATE TABLE master.extended_properties (class integer DEFAULT 0, class_desc varchar(60) COLLATE compat.ci, major_id integer DEFAULT 0,
  minor_id integer DEFAULT 0, name varchar(128) COLLATE compat.ci, value text);
CREATE VIEW master.sysobjects AS SELECT coalesce(s.canonical, c.relname)::varchar(128) COLLATE compat.ci AS name, c.oid::integer AS id,
  (CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END)::varchar(2) COLLATE compat.ci AS xtype
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace LEFT JOIN compat.spelling s ON s.lname = c.relname
  WHERE n.nspname = 'master' AND c.relkind IN ('r', 'v');
