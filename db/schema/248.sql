-- Part 248 (CLDRMRICM): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaditac (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_lotti2 varchar(1);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codalf varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_dtcarbus timestamp;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_dtscad timestamp;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS mp_codalflot varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS mp_datscadlot timestamp;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS mp_lotto integer;

CREATE TABLE IF NOT EXISTS anaubic (codditt varchar(12));
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_magaz numeric(18,6);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesubic varchar(1);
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

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_fase numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS movmatr (codditt varchar(12));
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_anno integer;
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_matric varchar(255);
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_numdoc integer;
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_quant numeric(18,6);
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_riga integer;
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_serie varchar(255);
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS mma_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_barcode varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_barcoder varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codalflot varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_colli numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_colliriscr numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_commeca integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_datscadlot timestamp;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_flcompl varchar(1);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_flevas varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpall varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_lotto integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxriga integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxserie varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_note text;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_numpack varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_quant numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_quantriscr numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapack numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapall integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_subriga numeric(18,6);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_tcindtagl integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_tctaglia varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_ubicaz varchar(255);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_ultagg timestamp;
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
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_tcindtagl integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_tctaglia varchar(255);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_unmis varchar(255);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_chiuso varchar(255);
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_despick text;
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_opnomest varchar(255);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alfpar varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datpar timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_idpick integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_riferim numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_vistato varchar(255);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_flevas varchar(1);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_alfpar varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_annpar numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_aspetto varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_conto integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_datdoc timestamp;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_datpar timestamp;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_flchiusa varchar(1);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxanno integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxnumdoc integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxserie varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxtipork varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_numpar numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_opnome varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_peso numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_pesonetto numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_riferim varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_rigapick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_tiporkp varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_totcoll numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_totvolume numeric(18,6);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_ultagg timestamp;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_vistato varchar(1);

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));

CREATE TABLE IF NOT EXISTS tpallet (codditt varchar(12));
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_generico varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_idpall varchar(255);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_tipo varchar(255);

CREATE TABLE IF NOT EXISTS ttstmats (codditt varchar(12));
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_codart varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_fase numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_magaz numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_matric varchar(255);
