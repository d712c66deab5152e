-- Part 222 (CLEXXVMAI, the message viewer) and its data class 276 (CLDXXVMAI): the tables and
-- columns that their SQL reads and writes beyond db/schema/057.sql. Shared tables merge with the
-- other parts' files.

ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipomitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_contomitt integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_leadmitt integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_ogprogr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_nomemitt varchar(255);

ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_riga integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_nomedest varchar(255);

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_descr varchar(255);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_oggetto varchar(255);
-- The subject of an activity is text.
ALTER TABLE cract ALTER COLUMN ca_oggetto TYPE varchar(255) USING ca_oggetto::varchar;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codoppo integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_status varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_oggetto varchar(255);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datcons timestamp;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_riferim varchar(255);
-- The document's reference is text (searched with LIKE).
ALTER TABLE testmag ALTER COLUMN tm_riferim TYPE varchar(255) USING tm_riferim::varchar;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codpaga integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codbanc integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags1 varchar(255);
