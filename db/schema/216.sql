-- Part 216 (CLDRMPICK): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codalf varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);

CREATE TABLE IF NOT EXISTS anaubic (codditt varchar(12));
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_bloccata varchar(1);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_indrot numeric(18,6);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_magaz numeric(18,6);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_percorso numeric(18,6);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_tipo varchar(255);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicaz varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicst varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;

CREATE TABLE IF NOT EXISTS artmaga (codditt varchar(12));

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datagg timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datins timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_fase integer;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_oragg numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_orins numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tagl varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tipo varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(255);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_commeca integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_esist numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_fase integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_lotto integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_magaz integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS lotcprotc (codditt varchar(12));

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quapre numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ultagg timestamp;

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codalflot varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_colli numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_colliriscr numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_commeca integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpall varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_lotto integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxriga integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_quant numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_quantriscr numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapall integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_tctaglia varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_ubicaz varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_ump varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_unmis varchar(255);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));

CREATE TABLE IF NOT EXISTS mpallet (codditt varchar(12));
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_barcode varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_barcoder varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_codalflot varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_coddest numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_colli numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_colliriscr numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_commeca integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_conto numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_datins timestamp;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_datscadlot timestamp;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_idpall varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_idpick integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_lotto integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxriga integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_quant numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_quantriscr numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_rigapall integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_rigapick integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_tcindtagl integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_tctaglia varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_unmis varchar(255);

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_chiuso varchar(255);
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_despick text;
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_opnomest varchar(255);

CREATE TABLE IF NOT EXISTS tabport (codditt varchar(12), tb_codport integer, PRIMARY KEY (codditt, tb_codport));
ALTER TABLE tabport ADD COLUMN IF NOT EXISTS tb_desport text;

CREATE TABLE IF NOT EXISTS tabtagl (codditt varchar(12), tb_codtagl numeric(18,6), PRIMARY KEY (codditt, tb_codtagl));

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12), tb_codvett integer, PRIMARY KEY (codditt, tb_codvett));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvett text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_aspetto varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_conto integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_datdoc timestamp;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_flchiusa varchar(1);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxanno integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxnumdoc integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxserie varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxtipork varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_note text;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_peso numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_pesonetto numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_rigapick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_tiporkp varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_totcoll numeric(18,6);

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_flevas varchar(1);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_idpick integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_porto numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vettor numeric(18,6);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_vistato varchar(255);

CREATE TABLE IF NOT EXISTS tpallet (codditt varchar(12));
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_blocc varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_codcvuo numeric(18,6);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_datins timestamp;
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_despall text;
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_generico varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_idpall varchar(255);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_ricsped varchar(255);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_sscc numeric(18,6);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_tipo varchar(255);

CREATE TABLE IF NOT EXISTS ttmovpac (codditt varchar(12));

CREATE TABLE IF NOT EXISTS ttstco (codditt varchar(12));
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE ttstco ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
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
