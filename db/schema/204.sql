-- Part 204 (CLDSQCOLL): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_descr text;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);

CREATE TABLE IF NOT EXISTS camtcon (codditt varchar(12));
ALTER TABLE camtcon ADD COLUMN IF NOT EXISTS ct_codtcon numeric(18,6);
ALTER TABLE camtcon ADD COLUMN IF NOT EXISTS ct_descamp text;
ALTER TABLE camtcon ADD COLUMN IF NOT EXISTS ct_ncampo numeric(18,6);
ALTER TABLE camtcon ADD COLUMN IF NOT EXISTS ct_tipcamp numeric(18,6);

CREATE TABLE IF NOT EXISTS collaudi (codditt varchar(12));
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_annocoll numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_codclaq numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_codlivq numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_codpcam numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_codtcon numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_codtdif numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_dtcontr timestamp;
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_insdati varchar(1);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_numdif numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_progrcoll numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_qtacontr numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_qtadacon numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_qtanconf numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_result varchar(1);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_rilev numeric(18,6);
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS ce_trattato varchar(1);

CREATE TABLE IF NOT EXISTS collsotl (codditt varchar(12));
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_annocoll numeric(18,6);
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_codtdif numeric(18,6);
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_progrcoll numeric(18,6);
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_qtacontr numeric(18,6);
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_result varchar(1);
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS csl_sottolotto numeric(18,6);

CREATE TABLE IF NOT EXISTS compcam (codditt varchar(12));
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_codclaq numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_codlivq numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_codpcam numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_finoaqta numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_qtaacc numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_qtadacon numeric(18,6);
ALTER TABLE compcam ADD COLUMN IF NOT EXISTS cc_qtarif numeric(18,6);

CREATE TABLE IF NOT EXISTS comtcon (codditt varchar(12));
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS alv_ncampo numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS alv_valcombo varchar(255);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_codtcon numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_desval text;
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_item numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_ncampo numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_quant1 numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_quant2 numeric(18,6);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_result varchar(1);
ALTER TABLE comtcon ADD COLUMN IF NOT EXISTS vt_valore varchar(255);

CREATE TABLE IF NOT EXISTS keycoll (codditt varchar(12));
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_anno numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_annocoll numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_fase numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_numdoc numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_primario varchar(1);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_progrcoll numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_riga numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_rigaa numeric(18,6);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_serie varchar(255);
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS cm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_anno integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codart varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codcent integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codcope integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codlavo integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_commeca numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_flevas varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_note text;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_numdoc integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_oranno numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orfase integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ornum numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orriga numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_qtaes numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_qtascart numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_riga integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_rigaa integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_serie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commeca integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_descr text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_desint text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flelab varchar(1);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_lotto integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_note text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_salcon varchar(1);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ump varchar(255);

CREATE TABLE IF NOT EXISTS rappnc (codditt varchar(12));
ALTER TABLE rappnc ADD COLUMN IF NOT EXISTS nc_anno numeric(18,6);
ALTER TABLE rappnc ADD COLUMN IF NOT EXISTS nc_annocoll numeric(18,6);
ALTER TABLE rappnc ADD COLUMN IF NOT EXISTS nc_progrcoll numeric(18,6);

CREATE TABLE IF NOT EXISTS tabclaq (codditt varchar(12), tb_codclaq numeric(18,6), PRIMARY KEY (codditt, tb_codclaq));
ALTER TABLE tabclaq ADD COLUMN IF NOT EXISTS tb_desclaq text;

CREATE TABLE IF NOT EXISTS tablivq (codditt varchar(12), tb_codlivq numeric(18,6), PRIMARY KEY (codditt, tb_codlivq));
ALTER TABLE tablivq ADD COLUMN IF NOT EXISTS tb_deslivq text;

CREATE TABLE IF NOT EXISTS tabpcam (codditt varchar(12), tb_codpcam numeric(18,6), PRIMARY KEY (codditt, tb_codpcam));
ALTER TABLE tabpcam ADD COLUMN IF NOT EXISTS tb_despcam text;

CREATE TABLE IF NOT EXISTS tabtcon (codditt varchar(12), tb_codtcon numeric(18,6), PRIMARY KEY (codditt, tb_codtcon));
ALTER TABLE tabtcon ADD COLUMN IF NOT EXISTS tb_destcon text;

CREATE TABLE IF NOT EXISTS tabtdif (codditt varchar(12), tb_codtdif numeric(18,6), PRIMARY KEY (codditt, tb_codtdif));
ALTER TABLE tabtdif ADD COLUMN IF NOT EXISTS tb_destdif text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS valcoll (codditt varchar(12));
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_annocoll numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_codtcon numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_descamp text;
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_desval text;
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_ncampo numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_progrcoll numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_result varchar(255);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_tipcamp integer;
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_valcombo varchar(255);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_valdata numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_valdouble numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS alv_valtext numeric(18,6);
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS avl_sottolotto numeric(18,6);
