-- Part 103 (CLDPRELMP): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;

CREATE TABLE IF NOT EXISTS provvig (pv_impvpag numeric(18,6));
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_alfpart varchar(255);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_anno integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_annpart integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_codage integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_conto integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datmatu timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datscad timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datscadeff timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_dtsaldato timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_flag varchar(1);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_impscad numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_impvmat numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_impvpag numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_numdoc integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_numpart integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_numrat integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_origine varchar(255);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_progr integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_provv numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_scflsaldato varchar(1);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_segno numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_serie varchar(255);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_tipdoc varchar(255);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_tippaga integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_totfatt numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_totomag numeric(18,6);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_insolu varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_rgsaldato integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_tippaga integer;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_cauraggef varchar(255);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_giorni varchar(255);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_tippro varchar(255);
