-- 565 CLDECCRDB (transit database screen 153 FRMECCRDB on 166 CLEECCRDB).
-- The transit database is reached by the connection string the screen builds; the data class reads the
-- server's catalog as SQL Server names it. Here the catalog is PostgreSQL's, seen under those names.
-- master.dbo.sysdatabases: the databases of the server (name, data file, id).
CREATE OR REPLACE VIEW sysdatabases AS
  SELECT d.datname::varchar(128) AS name,
         ('base/' || d.oid::text)::varchar(260) AS filename,
         d.oid::int AS dbid
  FROM pg_database d WHERE NOT d.datistemplate;
-- SERVERPROPERTY('ProductVersion'): the version of the server.
CREATE OR REPLACE FUNCTION serverproperty(p text) RETURNS varchar AS $$
  SELECT CASE WHEN lower(p) = 'productversion' THEN current_setting('server_version') END::varchar
$$ LANGUAGE sql STABLE;
-- HAS_PERMS_BY_NAME(NULL, NULL, 'CREATE ANY DATABASE'): 1 when the login may create databases.
CREATE OR REPLACE FUNCTION has_perms_by_name(s text, c text, p text) RETURNS int AS $$
  SELECT CASE WHEN upper(p) = 'CREATE ANY DATABASE'
              THEN (SELECT CASE WHEN rolcreatedb OR rolsuper THEN 1 ELSE 0 END FROM pg_roles WHERE rolname = current_user)
         END
$$ LANGUAGE sql STABLE;
-- The flags "visible on the web" of articles, customers and price lists, which the views the screen makes (CLEECCRDB) filter on.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_webvis varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_webvis varchar(1);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_webvis varchar(1);
