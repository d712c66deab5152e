-- Part 112 (CLEMGCAUM on CLDMGCAUM, part 284): the stock movement reasons, the cost accounting
-- reasons they link to, and the movement columns that tell whether a reason is in use.

CREATE TABLE IF NOT EXISTS tabcaum (codditt varchar(12), tb_codcaum integer NOT NULL, PRIMARY KEY (tb_codcaum));
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_descaum text;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_causec integer;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_codcacalv integer;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_codcacadd integer;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_esist smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_carfor smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vcarfor smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_carpro smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vcarpro smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_carvar smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vcarvar smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_giaini smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vgiaini smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_rescli smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vrescli smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scacli smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vscacli smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scapro smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vscapro smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scavar smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vscavar smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_resfor smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vresfor smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_valoriz smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_vvaloriz smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_ultcos varchar(1);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_ultpre varchar(1);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_dtulcar varchar(1);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_dtulsca varchar(1);

CREATE TABLE IF NOT EXISTS tabcaca (codditt varchar(12) NOT NULL, tb_codcaca integer NOT NULL, PRIMARY KEY (codditt, tb_codcaca));
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_descaca varchar(40);

ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_causale integer;
