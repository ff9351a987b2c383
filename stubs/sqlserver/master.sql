-- Stand-in for Microsoft SQL Server: the master database (schema "master"): database list and live sessions.
CREATE SCHEMA master;
CREATE TABLE master.sysdatabases (name varchar(128) COLLATE compat.ci PRIMARY KEY, dbid integer NOT NULL UNIQUE);
INSERT INTO master.sysdatabases (name, dbid) VALUES ('master', 1), ('GT_FIRMA', 5), ('GT_WZOR', 6);
-- one row per open TDS session, kept by the stand-in
CREATE TABLE master.sysprocesses (spid integer PRIMARY KEY, dbid integer, hostname varchar(128), program_name varchar(128),
  hostprocess integer, loginame varchar(128), login_time timestamp, last_batch timestamp);
-- sys.extended_properties of master (empty: master is no company database)
CREATE TABLE master.extended_properties (class_desc varchar(60), name varchar(128), value text);
