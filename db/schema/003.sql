-- Part 003 (CLD__CIVA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaziva (ai_aanno integer);
ALTER TABLE anaziva ADD COLUMN IF NOT EXISTS ai_aanno integer;
ALTER TABLE anaziva ADD COLUMN IF NOT EXISTS ai_codivapr numeric(18,6);

CREATE TABLE IF NOT EXISTS artest (ae_codartf varchar(255));
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codartf varchar(255);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codiva integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codmarc integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_forn integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;

CREATE TABLE IF NOT EXISTS movcom (mc_codiva numeric(18,6));
ALTER TABLE movcom ADD COLUMN IF NOT EXISTS mc_codiva numeric(18,6);
ALTER TABLE movcom ADD COLUMN IF NOT EXISTS mc_numcom varchar(50);
ALTER TABLE movcom ADD COLUMN IF NOT EXISTS mc_riga varchar(50);

CREATE TABLE IF NOT EXISTS moviva (mi_codiva integer);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_codiva integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_riga integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_rigareg numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12), mo_tipork varchar(50), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_vers integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codiva integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_tipork varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_vers integer;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codiva integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movpar (mm_anno integer);
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movpar ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movusat (mu_codiva numeric(18,6));
ALTER TABLE movusat ADD COLUMN IF NOT EXISTS mu_codiva numeric(18,6);
ALTER TABLE movusat ADD COLUMN IF NOT EXISTS mu_codusat numeric(18,6);
ALTER TABLE movusat ADD COLUMN IF NOT EXISTS mu_progr varchar(50);

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12), ol_progr integer, ol_codiva numeric(18,6), PRIMARY KEY (codditt, ol_progr));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codiva numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_progr integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_tipork varchar(255);

CREATE TABLE IF NOT EXISTS prinot (pn_codiva integer);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_codiva integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga integer;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codagr integer;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codciva integer;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_coddetr numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codindetr numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codteor numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codtpel numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_mvcodiva integer;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tipacq numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tipel numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpece (tb_codpece numeric(18,6), PRIMARY KEY (tb_codpece));
ALTER TABLE tabpece ADD COLUMN IF NOT EXISTS tb_codivafc numeric(18,6);
ALTER TABLE tabpece ADD COLUMN IF NOT EXISTS tb_codpece numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpecg (tb_codpecg integer, PRIMARY KEY (tb_codpecg));
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_codivafc numeric(18,6);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_codpecg integer;

CREATE TABLE IF NOT EXISTS tabpriv (tb_anno numeric(18,6));
ALTER TABLE tabpriv ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabpriv ADD COLUMN IF NOT EXISTS tb_numereg numeric(18,6);
ALTER TABLE tabpriv ADD COLUMN IF NOT EXISTS tb_pcodiva integer;
ALTER TABLE tabpriv ADD COLUMN IF NOT EXISTS tb_tiporeg varchar(50);

CREATE TABLE IF NOT EXISTS tabrear (codditt varchar(12), tb_codrear numeric(18,6), PRIMARY KEY (codditt, tb_codrear));
ALTER TABLE tabrear ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabriel (codditt varchar(12), tb_annoes varchar(50));
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS tb_annoes varchar(50);
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS tb_pcodiva integer;
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS tb_tipork varchar(50);
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS tb_unumreg integer;
ALTER TABLE tabriel ADD COLUMN IF NOT EXISTS tb_utipreg varchar(50);

CREATE TABLE IF NOT EXISTS tabsmel (codditt varchar(12), tb_codsmel numeric(18,6), tb_numsmel numeric(18,6), PRIMARY KEY (codditt, tb_codsmel, tb_numsmel));
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS tb_codsmel numeric(18,6);
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS tb_numsmel numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtacq (tb_codtacq numeric(18,6), PRIMARY KEY (tb_codtacq));
ALTER TABLE tabtacq ADD COLUMN IF NOT EXISTS tb_codtacq numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtpco (tb_codtpco numeric(18,6), PRIMARY KEY (tb_codtpco));
ALTER TABLE tabtpco ADD COLUMN IF NOT EXISTS tb_codivaai numeric(18,6);
ALTER TABLE tabtpco ADD COLUMN IF NOT EXISTS tb_codivac numeric(18,6);
ALTER TABLE tabtpco ADD COLUMN IF NOT EXISTS tb_codtpco numeric(18,6);

CREATE TABLE IF NOT EXISTS tabvpar (codditt varchar(12), tb_codvpar numeric(18,6), PRIMARY KEY (codditt, tb_codvpar));
ALTER TABLE tabvpar ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabvpar ADD COLUMN IF NOT EXISTS tb_codvpar numeric(18,6);
ALTER TABLE tabvpar ADD COLUMN IF NOT EXISTS tb_pcodiva integer;

CREATE TABLE IF NOT EXISTS testcom (tc_codiva_1 integer);
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_1 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_2 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_3 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_4 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_5 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_6 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_7 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_codiva_8 integer;
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_numcom varchar(255);
ALTER TABLE testcom ADD COLUMN IF NOT EXISTS tc_tipork varchar(50);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_1 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_3 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_4 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_5 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_6 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_7 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_8 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

-- The rest of tabciva that CLE__CIVA and FRM__CIVA read and write.
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_reparto numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_aliqagr varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_aliqdetr numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_aliqmono numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_inded numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_percomp numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codpece numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codpecg numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_rilanacq varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_rilanven varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_estrdat1 varchar(10);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desest varchar(60);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_art73t varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_art838 varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_espror varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_monofissa varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_passint varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_revcharge varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_volaff varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tpaggpl varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_vp11 varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_vp12 varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_vp21 varchar(1);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_vp22 varchar(1);
CREATE TABLE IF NOT EXISTS tabrear (codditt varchar(12), tb_codrear numeric(18,6), PRIMARY KEY (codditt, tb_codrear));
ALTER TABLE tabrear ADD COLUMN IF NOT EXISTS tb_codrear numeric(18,6);
ALTER TABLE tabrear ADD COLUMN IF NOT EXISTS tb_desrear text;
CREATE TABLE IF NOT EXISTS tabsmel (codditt varchar(12), tb_codsmel numeric(18,6), tb_numsmel numeric(18,6), PRIMARY KEY (codditt, tb_codsmel, tb_numsmel));
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS tb_codsmel numeric(18,6);
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS tb_numsmel numeric(18,6);
ALTER TABLE tabsmel ADD COLUMN IF NOT EXISTS tb_dessmel varchar(60);
CREATE TABLE IF NOT EXISTS tabtacq (tb_codtacq numeric(18,6), PRIMARY KEY (tb_codtacq));
ALTER TABLE tabtacq ADD COLUMN IF NOT EXISTS tb_codtacq numeric(18,6);
ALTER TABLE tabtacq ADD COLUMN IF NOT EXISTS tb_destacq varchar(60);
