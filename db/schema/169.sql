-- Part 169 (CLDORCHIU): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti varchar(255);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_ordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_prenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vimpeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vprenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mm_nprvalore numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mo_magaz numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mo_magaz2 numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_prenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vimpeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vprenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mm_nprvalore numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_anno numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_flevas varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_numord numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tipork varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS ar_gescomm varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS ar_geslotti varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_commeca numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_fase numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_impeg numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_lotto numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_magaz numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_prenot numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ubicaz varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vimpeg numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vprenot numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_commeca numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_lotto numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_nprvalore numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mm_ubicaz numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_commeca numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_lotto numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_magaz numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_magaz2 numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_ubicaz numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_annoor numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_lotto numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz2 numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numordor numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quapre numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serieor varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tiporkor varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ubicaz numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ultagg timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_valore numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick numeric(18,6);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_commeca numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_lotto numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprflevas varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprquaeva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprvalore numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_riga numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ubicaz numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ultagg timestamp;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage numeric(18,6), PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick numeric(18,6), PRIMARY KEY (codditt, tb_codpick));

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf numeric(18,6), PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12), tb_codvett numeric(18,6), PRIMARY KEY (codditt, tb_codvett));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvett text;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_commeca numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datcons timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_flevas varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_ultagg timestamp;

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick numeric(18,6);

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_commeca numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_flevas varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_numdoc numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vistato numeric(18,6);
