-- Part 056 (CLEVEPACK, the packing lists, on CLDVEPACK of 184): the columns of the list's header
-- (testpac) and rows (movpac) that the entity fills and its data class writes, and the units of
-- measure (tabumis) that CLD__BASE.CaricaUmMis (104_SytaVan/src/CLD__BASE.UnitaMisura.cs) reads, and the
-- lots that CLELBMENU.CreaAnalottiDaLottox (267_SytaVan/src/CLELBMENU.UMPrincipale.vb) makes.
-- Shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS testpac (codditt varchar(12));
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_anno numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_serie varchar(255);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_numdoc numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_datdoc timestamp;
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_conto numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_riferim varchar(255);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_note text;
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_totcoll numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_peso numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_pesonetto numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_mmtipork varchar(1);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_mmanno numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_mmserie varchar(255);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_mmnumdoc numeric(18,6);
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS tp_ultagg timestamp;

CREATE TABLE IF NOT EXISTS movpac (codditt varchar(12));
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_anno numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_serie varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_numdoc numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_descr text;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_desint text;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_unmis varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_ump varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_colli numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_quant numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_misura1 numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_misura2 numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_misura3 numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_peso numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_pesonetto numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_volume numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_numpack varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_despack text;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_codvuo numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_code varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_lotto integer;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_datscad timestamp;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_note text;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_tctaglia varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_indtagl integer;
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_mmtipork varchar(1);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_mmanno numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_mmserie varchar(255);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_mmnumdoc numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_mmriga numeric(18,6);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_ultagg timestamp;

CREATE TABLE IF NOT EXISTS tabumis (codditt varchar(12), tb_codumis varchar(255), PRIMARY KEY (codditt, tb_codumis));
ALTER TABLE tabumis ADD COLUMN IF NOT EXISTS tb_desumis text;
ALTER TABLE tabumis ADD COLUMN IF NOT EXISTS tb_ndec integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_formula text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_um4 varchar(255);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_dtcarbus timestamp;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_nazprov varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_ultagg timestamp;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_note text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_pesonet numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_pesolor numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_pesoca numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_misura1 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_misura2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_misura3 numeric(18,6);
