-- Part 233 (CLECRMAIM, the CRM mass mailings, on CLDCRMAIM of 142): the columns of the mailing
-- actions (tabmaim) that the entity fills beyond those of 142.sql.

CREATE TABLE IF NOT EXISTS tabmaim (codditt varchar(12), tb_codmaim numeric(18,6), PRIMARY KEY (codditt, tb_codmaim));
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_tipoaz varchar(1);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_tipocl varchar(1);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_tptesto varchar(1);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_dataaz timestamp;
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_messacc text;
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opnomitt varchar(50);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_genoppo varchar(1);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opoggetto varchar(255);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opnomeinc varchar(50);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opcodart varchar(255);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opcodtopp numeric(18,6);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opcodperv numeric(18,6);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_opcodcamp numeric(18,6);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_genattdae varchar(1);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_cacodtaco numeric(18,6);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_caoggetto varchar(255);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_capopincpr varchar(50);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_cadataprev timestamp;
-- hh,mm or hh:mm as the entity writes it.
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_caoraprev varchar(10);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_codruaz varchar(255);
ALTER TABLE tabmaim ADD COLUMN IF NOT EXISTS tb_codlsel integer;

CREATE TABLE IF NOT EXISTS maimall (codditt varchar(12));
ALTER TABLE maimall ADD COLUMN IF NOT EXISTS ma_codmaim numeric(18,6);
