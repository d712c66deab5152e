-- Part 301 (CLDCSPREP, the data class of 052 CLECSPREP): prepaid support contracts.
-- nnprepag: the contract (its first columns are in 019.sql).
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_coddest integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codqpro integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_opabit integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codart varchar(50);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codiva integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_controp integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codcena integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codcfam varchar(10);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_contocontr integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_commeca integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codcage integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codcage2 integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_codpaga integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_prezzoun numeric(18,6);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_fatturato varchar(1);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_ultagg timestamp;
-- tabqpro: the professional qualifications.
CREATE TABLE IF NOT EXISTS tabqpro (codditt varchar(12), tb_codqpro integer, PRIMARY KEY (codditt, tb_codqpro));
ALTER TABLE tabqpro ADD COLUMN IF NOT EXISTS tb_desqpro varchar(50);
-- nnpreqpro: a contract's price list by qualification (written by ScriviTabellaSemplice: keyed).
CREATE TABLE IF NOT EXISTS nnpreqpro (codditt varchar(12), nnd_numprep integer, nnd_codqpro integer, PRIMARY KEY (codditt, nnd_numprep, nnd_codqpro));
ALTER TABLE nnpreqpro ADD COLUMN IF NOT EXISTS nnd_prezzo numeric(18,6);
-- The activity lines charged to a contract (attconscd, 019.sql) by hours and value.
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_quantfa numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_valorefa numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_tiporiga varchar(1);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_tipoadde varchar(1);
