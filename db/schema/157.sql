-- Part 157 (CLDVEBANC): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codbanc numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS condban (codditt varchar(12));
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_causale numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_codbanc numeric(18,6);

CREATE TABLE IF NOT EXISTS imppn (codditt varchar(12));
ALTER TABLE imppn ADD COLUMN IF NOT EXISTS pn_codbanc numeric(18,6);
ALTER TABLE imppn ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE imppn ADD COLUMN IF NOT EXISTS pn_numreg integer;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codbanc integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc text;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_descauc text;

CREATE TABLE IF NOT EXISTS tassi (codditt varchar(12));
ALTER TABLE tassi ADD COLUMN IF NOT EXISTS tx_codbanc numeric(18,6);
ALTER TABLE tassi ADD COLUMN IF NOT EXISTS tx_dtvalid timestamp;

CREATE TABLE IF NOT EXISTS testcom (codditt varchar(12));
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_anno varchar(255);
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codbanc numeric(18,6);
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_numcom varchar(255);

CREATE TABLE IF NOT EXISTS testf24 (codditt varchar(12));
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_anno varchar(255);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_codbanc numeric(18,6);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_mese integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_num varchar(255);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codbanc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codbanc numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testpar (codditt varchar(12));
ALTER TABLE testpar ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testpar ADD COLUMN IF NOT EXISTS tm_codbanc integer;
ALTER TABLE testpar ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testpar ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
