-- 480 CLDRECLIE / 481 CLERECLIE (098 FRMRECLIE, the retail customers).
-- The retail settings ("personalizzazioni"): re_tipo the setting (ClieCreaAnagra, ClieDefMastro,
-- RetailClieGenerico ...), re_valnum its value (-1 yes / 0 no, or a code); a row of operator
-- re_opnome comes before the row for every operator (blank re_opnome). 141 reads it too.
CREATE TABLE IF NOT EXISTS repers (codditt varchar(12) NOT NULL, re_tipo varchar(50) NOT NULL,
  re_opnome varchar(20) NOT NULL DEFAULT '', PRIMARY KEY (codditt, re_tipo, re_opnome));
ALTER TABLE repers ADD COLUMN IF NOT EXISTS re_valnum numeric(18,6);
-- A setting given as text (RetailDocAbilitati: the document types the till issues, one row each,
-- re_riga numbering them).
ALTER TABLE repers ADD COLUMN IF NOT EXISTS re_valstr varchar(50);
ALTER TABLE repers ADD COLUMN IF NOT EXISTS re_riga integer NOT NULL DEFAULT 0;
ALTER TABLE repers DROP CONSTRAINT IF EXISTS repers_pkey;
ALTER TABLE repers ADD PRIMARY KEY (codditt, re_tipo, re_opnome, re_riga);
-- The customer's fields of the retail screen that no other part named.
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_privato varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_dtricdati timestamp;
-- The retail customers' zoom of FRMRECLIE's Apri (ZOOMRETAILANAGRA): the customers, an_conto the code it gives back.
CREATE OR REPLACE VIEW retailanagra AS SELECT codditt, an_conto, an_descr1, an_descr2, an_cognome, an_nome, an_indir, an_citta, an_pariva, an_codfis
  FROM anagra WHERE an_tipo = 'C';
