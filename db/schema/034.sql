-- Part 034 (CLDPRGNPV): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_stato varchar(255);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_vprovv numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_vprovv2 numeric(18,6);

CREATE TABLE IF NOT EXISTS provvig (codditt varchar(12));
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_alfpart varchar(255);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_anno integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_annpart integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_cambio numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_codage integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_codpaga integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_codvalu integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_conto integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datcorr timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datdoc timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datmatu timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datscad timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_datscadeff timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_dtsaldato timestamp;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_flag varchar(1);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_impopv numeric(18,6);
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
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_tipotass numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_tippaga integer;
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_totfatt numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_totomag numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_totomagv numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_vimpopv numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_vimpvmat numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_vimpvpag numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_vprovv numeric(18,6);
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS pv_vtotfatt numeric(18,6);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_rgsaldato integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_tippaga integer;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_tippro varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_siglacee varchar(255);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datregom timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flagiva_1 varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flprov varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numregom integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proforma varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov2 numeric(18,6);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codagen integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codagen2 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totprov numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totprov2 numeric(18,6);
