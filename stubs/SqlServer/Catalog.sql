-- Stand-in for SQL Server: SQL Server's catalog views, built on PostgreSQL's own catalogs, with
-- the columns the program reads. PostgreSQL keeps no creation or change times, so an event
-- trigger records them in sys.object_times (objects that were there before get the time these
-- views were made). Creating the event trigger needs a superuser; without one the times stay at
-- that first time.
CREATE SCHEMA IF NOT EXISTS sys;

CREATE TABLE IF NOT EXISTS sys.object_times (
    objid oid PRIMARY KEY,
    create_date timestamp(3) NOT NULL,
    modify_date timestamp(3) NOT NULL
);

CREATE OR REPLACE FUNCTION sys.record_ddl() RETURNS event_trigger LANGUAGE plpgsql AS $$
DECLARE
    r record;
BEGIN
    FOR r IN SELECT objid FROM pg_event_trigger_ddl_commands()
             WHERE objid IS NOT NULL AND schema_name IS DISTINCT FROM 'sys' LOOP
        INSERT INTO sys.object_times VALUES (r.objid, localtimestamp(3), localtimestamp(3))
            ON CONFLICT (objid) DO UPDATE SET modify_date = localtimestamp(3);
    END LOOP;
END $$;

DO $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM pg_event_trigger WHERE evtname = 'sys_record_ddl') THEN
        CREATE EVENT TRIGGER sys_record_ddl ON ddl_command_end EXECUTE FUNCTION sys.record_ddl();
    END IF;
EXCEPTION WHEN insufficient_privilege THEN
    RAISE NOTICE 'create_date and modify_date are not recorded: the login is not a superuser';
END $$;

CREATE OR REPLACE VIEW sys.all_objects AS
SELECT c.oid, c.relname::text AS name, CASE c.relkind WHEN 'v' THEN 'V' ELSE 'U' END AS type
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
 WHERE c.relkind IN ('r', 'p', 'v')
   AND n.nspname NOT IN ('pg_catalog', 'information_schema', 'sys') AND n.nspname NOT LIKE 'pg_toast%'
UNION ALL
SELECT p.oid, p.proname::text, CASE p.prokind WHEN 'p' THEN 'P' ELSE 'FN' END
  FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
 WHERE p.prokind IN ('f', 'p') AND n.nspname NOT IN ('pg_catalog', 'information_schema', 'sys')
UNION ALL
SELECT g.oid, g.tgname::text, 'TR'
  FROM pg_trigger g JOIN pg_class c ON c.oid = g.tgrelid JOIN pg_namespace n ON n.oid = c.relnamespace
 WHERE NOT g.tgisinternal AND n.nspname NOT IN ('pg_catalog', 'information_schema', 'sys');

INSERT INTO sys.object_times SELECT oid, localtimestamp(3), localtimestamp(3) FROM sys.all_objects
    ON CONFLICT (objid) DO NOTHING;

CREATE OR REPLACE VIEW sys.objects AS
SELECT o.oid::int AS object_id, o.name, o.type,
       coalesce(t.create_date, localtimestamp(3)) AS create_date,
       coalesce(t.modify_date, localtimestamp(3)) AS modify_date
  FROM sys.all_objects o LEFT JOIN sys.object_times t ON t.objid = o.oid;

CREATE OR REPLACE VIEW sys.tables AS
SELECT * FROM sys.objects WHERE type = 'U';

CREATE OR REPLACE VIEW sys.types AS
SELECT format_type(t.oid, NULL) AS name, t.oid::int AS user_type_id, t.oid::int AS system_type_id
  FROM pg_type t;

CREATE OR REPLACE VIEW sys.columns AS
SELECT a.attrelid::int AS object_id, a.attname::text AS name, a.attnum::int AS column_id,
       a.atttypid::int AS user_type_id, a.atttypid::int AS system_type_id
  FROM pg_attribute a JOIN sys.objects o ON o.object_id = a.attrelid::int
 WHERE a.attnum > 0 AND NOT a.attisdropped;

CREATE OR REPLACE VIEW sys.sql_modules AS
SELECT o.object_id,
       CASE o.type
           WHEN 'V' THEN 'CREATE VIEW ' || o.object_id::oid::regclass::text || ' AS' || chr(10)
                         || pg_get_viewdef(o.object_id::oid)
           WHEN 'TR' THEN pg_get_triggerdef(o.object_id::oid)
           ELSE pg_get_functiondef(o.object_id::oid)
       END AS definition
  FROM sys.objects o
 WHERE o.type <> 'U';
