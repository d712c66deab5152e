-- Part 169 (CLDORCHIU): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti varchar(1);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_ordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_prenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vimpeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vprenot numeric(18,6);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_prenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vimpeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vprenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_nprvalore integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_anno integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_flevas varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_numord integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tipork varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_commeca integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_fase integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_impeg numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_lotto integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_magaz integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_prenot numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ubicaz varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vimpeg numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vprenot numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_annoor integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_lotto numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz2 integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numordor integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quapre numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serieor varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tiporkor varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ubicaz varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ultagg timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick integer;

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_commeca integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_lotto integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprflevas varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprquaeva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprvalore integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ubicaz varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ultagg timestamp;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12), tb_codvett integer, PRIMARY KEY (codditt, tb_codvett));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvett text;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_commeca integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datcons timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_flevas varchar(1);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_ultagg timestamp;

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick integer;

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_commeca integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_flevas varchar(1);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vistato varchar(255);
