-- Parts 510/511 (CLESBDOCU/CLDSBDOCU): the articles the shop-floor system manages and its outbound queue.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesmes varchar(1);

CREATE TABLE IF NOT EXISTS mesoutb (codditt varchar(12), mob_id integer, PRIMARY KEY (codditt, mob_id));
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_operaz varchar(2);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_tipork varchar(1);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_anno integer;
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_serie varchar(3);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_numdoc integer;
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_riga integer;
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_codart varchar(255);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_lotto varchar(255);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_quant numeric(18,6);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_riinvio varchar(1);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_stato varchar(1);
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_datins timestamp;
ALTER TABLE mesoutb ADD COLUMN IF NOT EXISTS mob_opnome varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_consmes varchar(1);
