-- 331 BD__PAGA (CLD__PAGA) / 332 BE__PAGA (CLE__PAGA): payment terms (066 FRM__PAGA).
-- tabpaga and its instalment columns stand in 001/012/267.sql; here only the columns the form binds besides those.
CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codstpg integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codmodi varchar(3);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_webvis varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipincecr varchar(1);
-- Intrastat collection modes (tb_codmodi, zoom 351).
CREATE TABLE IF NOT EXISTS tabmodi (tb_codmodi varchar(3), PRIMARY KEY (tb_codmodi));
ALTER TABLE tabmodi ADD COLUMN IF NOT EXISTS tb_desmodi varchar(50);
-- Descriptions of a payment term in the other languages (FRM__PALI).
CREATE TABLE IF NOT EXISTS tabpali (tb_codpaga integer, tb_codling integer, PRIMARY KEY (tb_codpaga, tb_codling));
ALTER TABLE tabpali ADD COLUMN IF NOT EXISTS tb_despaga varchar(50);
