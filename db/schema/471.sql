-- 471 CLDMGSCHC (with 470 CLEMGSCHC, the customer/supplier cards of 175 FRMMGSCHC / FRMMGGRCF): the
-- warehouse keys read with their movements. keymag's job (km_commeca) is named by the cards' selection
-- (and the report's {KEYMAG.km_commeca}); a key written without one is job 0.
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_commeca integer DEFAULT 0;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_aammgg timestamp;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_conto integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_causale numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_fase numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_perqta numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen2 integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_categ integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
CREATE TABLE IF NOT EXISTS ttsubqcrm (codditt varchar(12));
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
