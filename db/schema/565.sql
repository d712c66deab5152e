-- 565 CLDECCRDB (transit database screen 153 FRMECCRDB on 166 CLEECCRDB).
-- The transit database is reached by the connection string the screen builds; the data class reads the
-- server's catalog as SQL Server names it. Here the catalog is PostgreSQL's, seen under those names.
-- master.dbo.sysdatabases: the databases of the server (name, data file, id), those made by CREATE DATABASE
-- being schemas of this database (the SQL Server stand-in).
CREATE OR REPLACE VIEW sysdatabases AS
  SELECT d.datname::varchar(128) AS name,
         ('base/' || d.oid::text)::varchar(260) AS filename,
         d.oid::int AS dbid
  FROM pg_database d WHERE NOT d.datistemplate
  UNION ALL
  SELECT n.nspname::varchar(128), ('base/' || n.oid::text)::varchar(260), n.oid::int
  FROM pg_namespace n WHERE n.nspname NOT LIKE 'pg\_%' AND n.nspname NOT IN ('public', 'information_schema', 'sys');
-- SERVERPROPERTY('ProductVersion'): the version of the server.
CREATE OR REPLACE FUNCTION serverproperty(p text) RETURNS varchar AS $$
  SELECT CASE WHEN lower(p) = 'productversion' THEN current_setting('server_version') END::varchar
$$ LANGUAGE sql STABLE;
-- HAS_PERMS_BY_NAME(NULL, NULL, 'CREATE ANY DATABASE'): 1 when the login may create databases (schemas of this one).
CREATE OR REPLACE FUNCTION has_perms_by_name(s text, c text, p text) RETURNS int AS $$
  SELECT CASE WHEN upper(p) = 'CREATE ANY DATABASE'
              THEN CASE WHEN has_database_privilege(current_database(), 'CREATE') THEN 1 ELSE 0 END
         END
$$ LANGUAGE sql STABLE;
-- The flags "visible on the web" of articles, customers and price lists, which the views the screen makes (CLEECCRDB) filter on.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_webvis varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_webvis varchar(1);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_webvis varchar(1);
-- The other columns and tables the views of CLEECCRDB's scripts read from the company database.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_webusat varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_webvend varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_flgift varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_dtorgif1 timestamp;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_dtorgif2 timestamp;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codform numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_coddire numeric(18,6);
DO $$ BEGIN
  FOR i IN 1..5 LOOP
    EXECUTE format('ALTER TABLE artclas%1$s ADD COLUMN IF NOT EXISTS acl_gif%1$s varchar(255), ADD COLUMN IF NOT EXISTS acl_note%1$s text', i);
    EXECUTE format('CREATE TABLE IF NOT EXISTS artclas%1$slin (codditt varchar(12) NOT NULL, %2$s acx_codvalu integer NOT NULL,'
                   ' acx_descla text, acx_note text, PRIMARY KEY (codditt, %3$s, acx_codvalu))', i,
                   (SELECT string_agg(format('acx_codcla%s varchar(255) NOT NULL,', j), ' ') FROM generate_series(1, i) j),
                   (SELECT string_agg(format('acx_codcla%s', j), ', ') FROM generate_series(1, i) j));
  END LOOP;
END $$;
ALTER TABLE tabgmer ADD COLUMN IF NOT EXISTS tb_immagine varchar(255);
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_immagine varchar(255);
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_codgrupm numeric(18,6);
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_datini timestamp;
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_datfin timestamp;
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_soppresso varchar(1) DEFAULT 'N';
CREATE TABLE IF NOT EXISTS tabform (codditt varchar(12) NOT NULL, tb_codform numeric(18,6) NOT NULL, tb_desform text, PRIMARY KEY (codditt, tb_codform));
CREATE TABLE IF NOT EXISTS tabdire (codditt varchar(12) NOT NULL, tb_coddire numeric(18,6) NOT NULL, tb_desdire text, PRIMARY KEY (codditt, tb_coddire));
