-- Part 035 (CLDRMMONP): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citta varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prov varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_zona integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_codzona integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_locdest varchar(255);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_prodest numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpall varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxriga integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_quantriscr numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapick integer;

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));

CREATE TABLE IF NOT EXISTS mpallet (codditt varchar(12));
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_idpall varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(255);

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_chiuso varchar(255);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_opnomest varchar(255);

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_chiuso varchar(255);
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_opnomest varchar(255);

CREATE TABLE IF NOT EXISTS tabport (codditt varchar(12), tb_codport integer, PRIMARY KEY (codditt, tb_codport));
ALTER TABLE tabport ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE tabport ADD COLUMN IF NOT EXISTS tb_desport text;

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12), tb_codvett integer, PRIMARY KEY (codditt, tb_codvett));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvett text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codese integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_idpick integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_vistato varchar(255);

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_conto integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxanno integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxnumdoc integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxserie varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxtipork varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_rigapick integer;

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_causale numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_codagen integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_codese integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_flevas varchar(1);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_idpick integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_porto numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipobf integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vettor numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vistato varchar(255);

CREATE TABLE IF NOT EXISTS tpallet (codditt varchar(12));
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_idpall varchar(255);

CREATE TABLE IF NOT EXISTS ttstco (codditt varchar(12));
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_anno integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_cap varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_citta varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_conto integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_datdoc timestamp;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_descr1 text;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_descr2 text;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_desporto text;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_desvet1 text;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_desvet2 text;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_indir varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_numcollo integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_numdoc integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_peso numeric(18,6);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_prov varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_serie varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_stpeso numeric(18,6);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_tipork varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_tippaga numeric(18,6);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_totcolli numeric(18,6);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tmt_totdoc numeric(18,6);
