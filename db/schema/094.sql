-- Part 094 (CLDMGCMMA): the tables and columns that its SQL reads and writes, in their plainest form.
-- Also the columns that CLD__BASE.ScriviPriana2DaTestmag (104, CLD__BASE.Priana2.cs) reads and writes.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anacent2 (codditt varchar(12));
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_codcena integer;
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_codcfam varchar(50);
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_coddivi integer;
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_codstab integer;
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_conto integer;
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_contoca integer;
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_perc numeric(18,6);
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS keyprb (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_anno integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_numdoc integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_serie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movcona (codditt varchar(12));
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_anno integer;
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_numdoc integer;
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_serie varchar(255);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_clnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_controp integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cvnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npanno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npcoldis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npqtadis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npriga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npsalcon varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npserie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nptipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npvaldis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npvaldisv numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcena integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcfam varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commeca integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_subcommeca numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valorev numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_datini timestamp;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_datfin timestamp;

CREATE TABLE IF NOT EXISTS movmags (codditt varchar(12));
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS mms_anno numeric(18,6);
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS mms_numdoc numeric(18,6);
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS mms_serie varchar(255);
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS mms_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movmagtc (codditt varchar(12));
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_colpre numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevapre varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quapre numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_idpick integer;
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_rigapick integer;

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_colli numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprcoleva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprquaeva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS pria2comp (codditt varchar(12));
ALTER TABLE pria2comp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE pria2comp ADD COLUMN IF NOT EXISTS pac_progr numeric(18,6);

CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codart varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcena integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcfam varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcli integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_coddivi integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codstab integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_commeca integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_conto integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_contocg numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_darave varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datdoc timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datfin timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datini timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datreg timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_fase numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_importoda numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_impvalda numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_mmanno integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_mmnumdoc integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_mmserie varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_mmtipork varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_numreg numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_opnome varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_progr numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_quantda numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_riga numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_subcommeca varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_ultagg timestamp;

CREATE TABLE IF NOT EXISTS reincpag (codditt varchar(12));
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_anno integer;
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_numdoc integer;
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_serie varchar(255);
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codanaz varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codpick numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulst timestamp;

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_codanaz varchar(50);
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_codpick integer;
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS tb_dtulst timestamp;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alffat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numfat integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tiporkfat varchar(255);

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testmags (codditt varchar(12));
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS tms_anno numeric(18,6);
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS tms_numdoc numeric(18,6);
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS tms_serie varchar(255);
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS tms_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_idpick integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxanno integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxnumdoc integer;
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxserie varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_mxtipork varchar(255);
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS tp_rigapick integer;

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_flevas varchar(1);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_idpick integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testprbc (codditt varchar(12));
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
