-- 211 FRMPRCAGE / FRMPRCAGE_F (the agents, tabcage, with their commission rules, perprov, in the
-- commissions control 668 NTSXXPROV; on 665 CLEPRCAGE / 666 CLDPRCAGE): the agent's columns the
-- screens bind that the other parts' files don't hold.
CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codforn numeric(18,6);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_tippro varchar(1);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_tiptab varchar(1);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codsup integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcaui integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codtben integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_perprra numeric(18,6);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_perinca numeric(18,6);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_datiniz timestamp;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_datfin timestamp;
CREATE TABLE IF NOT EXISTS perprov (codditt varchar(12));
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codcage integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codart varchar(50);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_conto integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clpran integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clprar integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_coddest integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codtpro integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_unmis varchar(3);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datscad timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_provv numeric(18,6);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_vprovv numeric(18,6);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_ultagg timestamp;
-- The Enasarco tables (tb_codtben of an agent), which the screens look up by code.
CREATE TABLE IF NOT EXISTS tabenas (codditt varchar(12), tb_codtben integer, PRIMARY KEY (codditt, tb_codtben));
ALTER TABLE tabenas ADD COLUMN IF NOT EXISTS tb_destben text;
ALTER TABLE tabenas ADD COLUMN IF NOT EXISTS tb_perenas numeric(18,6);
