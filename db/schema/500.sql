-- Part 500 (CLEMGDOCU, the document entity) and 141 CLEVEBOLL on it: the columns of the document's head
-- (testmag, TESTA et_ <- tm_; testmagc, TESTAC), rows (movmag, CORPO ec_ <- mm_), the company settings
-- (anaditac), accounts (anagra) and articles (artico) that the entity reads and the tables lack.

ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_accodiva integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_accodiva2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_accodiva3 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_accodiva4 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_acuradi varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alfpro varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_aliqest varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_altriprev varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ancap varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ancitta varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annotco integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anprov varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_blocco varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen10 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen3 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen4 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen5 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen6 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen7 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen8 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen9 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codappa varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codaspe varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codcli integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddivi integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_n integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codivaspeinc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codrtac integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codviag integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_contodest integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datapag2 timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datordpa timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_dtcomiva timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flbolli varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flscdb varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_n numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_5 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_6 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_7 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponibv_8 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_n numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_intra varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iyanno varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iycodaz varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iycodditt varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iyesterno varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iylinkedserver varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iynumero varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iyserie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iystato varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_iytipo varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_lotteria varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_mgastato varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_modellidoc varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_notecf text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_oriniz varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_percdp numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_percomp numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_perenas numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_perrite numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_prioritario varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proanno integer;
-- The proforma taken as previous document is marked fulfilled, S or N (CLDVEBOLL.SalvaDocumento_AggiornaTESTMAGtm_proevasa).
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proevasa varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pronum integer;
-- The proforma's year and number are compared with numbers (CLDVEBOLL.FatturaProformaEvasa).
ALTER TABLE testmag ALTER COLUMN tm_proanno TYPE integer USING NULLIF(tm_proanno::text, '')::integer;
ALTER TABLE testmag ALTER COLUMN tm_pronum TYPE integer USING NULLIF(tm_pronum::text, '')::integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proserie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_protipo varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_protrif varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_przstp integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ritenut numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_salacceva varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_salacceva2 varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_salacceva3 varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_salacceva4 varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_salriemrf varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scopagaf numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_sez3rif varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_sezdogrif varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_spetra numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_subcommeca varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_testonotacons text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_testonotafat text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipoprzstp integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totacceva numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totacceva2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totacceva3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totacceva4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totaccevav numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totaccevav2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totaccevav3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totaccevav4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totmercev numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totriemrf numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totriemrfv numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ydeanumdoc varchar(255);

ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_accodiva integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_aliqoss varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_caption varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale2 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cc varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ciclo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ciclovers varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cl varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codagen integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codagen2 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codagen3 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codagen4 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codagen5 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codappa varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codarfo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcamc varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcesp varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codclie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_coddivi integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codlavo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepc varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr1 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr1out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr2 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr2out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr3 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr3out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr4 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr4out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr5 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr5out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr6 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codrepr6out varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codtpro varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codutcn varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commeca2 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cvanno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cvriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cvserie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cvtipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_descalcprv text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_descalcprz text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_descalcscn text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_desfase text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_disbas varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_disbasp varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_disbasriga varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_disbasvers varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_dtvaldb timestamp;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flcom varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flforf varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flkit varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov1mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov1val varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov2mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov2val varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov3mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov3val varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov4mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov4val varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov5mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprov5val varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprzmod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flprznet varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc1mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc2mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc3mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc4mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc5mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flsc6mod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flscvmod varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_flstat varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_idtask varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_imponiboss numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inar varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarcoldis varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarcoleva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarflevas varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarqtadis varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarqtapdis varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarqtapeva varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarquae varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarquaeva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarsalcon varchar(1);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarvaldis varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarvaldisv varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarvalore varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_inarvalorev varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_iosspaeorig varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ipclanno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ipclnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ipclriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ipclserie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ipcltipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ivmid integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ktriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_lottof integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magorig varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_matric varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mgaanno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mgatipo varchar(1);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mgaserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mganum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mgariga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_mgainvia varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_np varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nppfriga varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprcoleva varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprflevas varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprquae varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprquaeva varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprvalore varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nprvalorev varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_paeorigv varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_percvst numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pmqtadis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pmsalcon varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pmtaskid integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pmvaldis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pr varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prezivav numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_proorig varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prov1percdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prov2percdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prov3percdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prov4percdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prov5percdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_provv3 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_provv4 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_provv5 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_przp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_przpiva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_przpval numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_qtadis numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_qtaorig numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_qtap numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_revdis varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scpercdiff varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_spese numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_spese2 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_spesev numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_statusmes varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_subcommeca2 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_sublottof varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tcindtagl varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tctaglia varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tiporiga varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_trattato varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ubicaz2 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ultagg timestamp;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_verdb varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_vprovv3 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_vprovv4 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_vprovv5 varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ydeacd varchar(255);

ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_accperi varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_conto integer;
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_di2dich varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_flrifboi varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_protdocric varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richarti varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richcena varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richcfam varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richcli varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richcomm varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richdivi varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_richstab varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_speseripariva numeric(18,6);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_tdanno varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_tdnumord varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_tdserie varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_tdtipork varchar(255);

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_1 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_10 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_11 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_12 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_13 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_14 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_15 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_16 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_17 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_18 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_19 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_2 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_20 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_3 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_4 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_5 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_6 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_7 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_8 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ccontr_9 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_di2anno integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_di2importo numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_di2numero integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_di2tipo varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_diimporto numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_ditipo varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_divisa varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_1 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_10 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_11 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_12 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_13 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_14 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_15 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_16 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_17 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_18 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_19 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_2 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_20 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_3 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_4 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_5 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_6 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_7 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_8 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcont_9 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_1 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_10 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_11 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_12 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_13 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_14 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_15 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_16 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_17 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_18 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_19 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_2 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_20 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_3 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_4 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_5 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_6 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_7 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_8 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_impcontv_9 numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_orpromo numeric(18,6);
-- The date the document's contracts and promotions are in force on (CLEMGDOCU.CaricaContrattiCliente, CLEVEBOLL's hooks).
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_datpromo timestamp;

ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_clirevc varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpagadet integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conaiprod varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_feescl varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_fenumdoc varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_fidodoc varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_lotteria varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_paepag varchar(255);

ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codclma varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codivaa integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codivarevc integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conaicodimb varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_deterior varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_flconsumed varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescon varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_mgainvia varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_nobolla varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_nofatt varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_prorig varchar(255);
-- Read by the document programs on their way (CLDVEBOLL.GetReleaseMinorDB).
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_cod varchar(255);
-- tm_paepag holds the country of payment (2 letters, as an_paepag), not a number (022.sql guessed numeric).
ALTER TABLE testmag ALTER COLUMN tm_paepag TYPE varchar(255) USING tm_paepag::varchar;
-- anagracf (323.sql) is made from anagra's columns of the time: made again here so that it has the columns added above.
DROP VIEW IF EXISTS anagracf;
DO $$
BEGIN
  EXECUTE (SELECT 'CREATE VIEW anagracf AS SELECT ' || string_agg(quote_ident(column_name), ', ' ORDER BY ordinal_position) ||
                  ' FROM anagra WHERE an_tipo IN (''C'', ''F'')'
           FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'anagra' AND column_name NOT LIKE 'tb\_%');
END $$;

-- The save and delete procedures that CLDVEBOLL runs (the SQL Server stand-in turns "bussp_x a, b" into
-- SELECT * FROM bussp_x(a, b)). Arguments in the order the code passes them.
-- bussp_bsveboll9_fcancella(tipork, anno, serie, numdoc, flag, start of the year, price decimals, company, TC module S/N):
-- deletes the document: its head (testmag, testmagc), rows (movmag and their keys keymag, and movmagtc with the TC module), serial numbers
-- (movmatr), CONAI rows (movcona), subcontracting links (movcla), work centres (lavcent) and transport sheet (schetrasp); the order rows they took
-- are given back (bussp_aggmovord9) and the stock progressives of the deleted rows' articles rebuilt without them.
-- Returns the rows deleted.
SET check_function_bodies = off;
CREATE OR REPLACE FUNCTION bussp_bsveboll9_fcancella(p_tipork text, p_anno numeric, p_serie text, p_numdoc numeric, p_flag integer,
                                                     p_inizeser timestamp, p_ndec integer, p_ditta text, p_tco text DEFAULT 'N')
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE n integer := 0; m integer;
BEGIN
  DELETE FROM movmatr WHERE codditt = p_ditta AND mma_tipork = p_tipork AND mma_anno = p_anno AND mma_serie = p_serie AND mma_numdoc = p_numdoc;
  DELETE FROM movcona WHERE codditt = p_ditta AND mma_tipork = p_tipork AND mma_anno = p_anno AND mma_serie = p_serie AND mma_numdoc = p_numdoc;
  DELETE FROM movcla WHERE codditt = p_ditta AND mc_outipo = p_tipork AND mc_ouanno = p_anno AND mc_ouserie = p_serie AND mc_ounum = p_numdoc;
  DELETE FROM lavcent WHERE codditt = p_ditta AND lce_tipork = p_tipork AND lce_anno = p_anno AND lce_serie = p_serie AND lce_numdoc = p_numdoc;
  DELETE FROM schetrasp WHERE codditt = p_ditta AND sct_tipork = p_tipork AND sct_anno = p_anno AND sct_serie = p_serie AND sct_numdoc = p_numdoc;
  IF p_tco = 'S' THEN
    DELETE FROM movmagtc WHERE codditt = p_ditta AND mm_tipork = p_tipork AND mm_anno = p_anno AND mm_serie = p_serie AND mm_numdoc = p_numdoc;
  END IF;
  CREATE TEMP TABLE IF NOT EXISTS fcancella_art (codart text, magaz numeric, fase numeric);
  DELETE FROM fcancella_art;
  INSERT INTO fcancella_art SELECT DISTINCT mm_codart, mm_magaz, COALESCE(mm_fase, 0) FROM movmag
   WHERE codditt = p_ditta AND mm_tipork = p_tipork AND mm_anno = p_anno AND mm_serie = p_serie AND mm_numdoc = p_numdoc
     AND COALESCE(mm_codart, '') <> '';
  PERFORM bussp_aggmovord9(p_tipork, p_anno, p_serie, p_numdoc, 1, p_ditta);
  DELETE FROM keymag WHERE codditt = p_ditta AND km_tipork = p_tipork AND km_anno = p_anno AND km_serie = p_serie AND km_numdoc = p_numdoc;
  DELETE FROM movmag WHERE codditt = p_ditta AND mm_tipork = p_tipork AND mm_anno = p_anno AND mm_serie = p_serie AND mm_numdoc = p_numdoc;
  GET DIAGNOSTICS m = ROW_COUNT; n := n + m;
  PERFORM bussp_artpro_ricostruisci(p_ditta, p_inizeser, codart, magaz, fase) FROM fcancella_art;
  DELETE FROM testmagc WHERE codditt = p_ditta AND tm_tipork = p_tipork AND tm_anno = p_anno AND tm_serie = p_serie AND tm_numdoc = p_numdoc;
  DELETE FROM testmag WHERE codditt = p_ditta AND tm_tipork = p_tipork AND tm_anno = p_anno AND tm_serie = p_serie AND tm_numdoc = p_numdoc;
  GET DIAGNOSTICS m = ROW_COUNT; n := n + m;
  RETURN n;
END $$;

-- bussp_bsveboll9_faggiorn2(tipork, anno, serie, numdoc, flag, start of the year, price decimals, company): after the
-- document is written, makes the keys of its rows again (keymag from movmag, keyprb from movprb of a picking note, as
-- 418 CLDMGRCAP.RicreaKeymag / RicreaKeyprb make them) and brings the stock and order progressives up to it
-- (bussp_aggartpro9, bussp_aggmovord9).
-- Returns the rows of the document.
-- bussp_aggmovord9(tipork, anno, serie, numdoc, flag, company): the order rows (movord) the document's rows take
-- (mm_ortipo .. mm_orriga) made again from all the stock rows that take them: fulfilled quantity and packages
-- (mo_quaeva, mo_coleva), fulfilled (mo_flevas 'S') when all is taken or a row closes it (mm_salcon 'S'), else open
-- ('C'); flag 1 leaves the document's own rows out (its rows given back: deleted or reversed). Then the ordered and
-- committed progressives (artpro ap_ordin / ap_impeg and values) of those rows' articles from the open order rows.
-- Returns the order rows updated.
CREATE OR REPLACE FUNCTION bussp_aggmovord9(p_tipork text, p_anno numeric, p_serie text, p_numdoc numeric, p_flag integer, p_ditta text)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE r record; n integer := 0;
BEGIN
  FOR r IN SELECT DISTINCT o.mo_tipork, o.mo_anno, o.mo_serie, o.mo_numord, o.mo_riga, o.mo_codart, o.mo_magaz, COALESCE(o.mo_fase, 0) AS mo_fase
             FROM movmag m JOIN movord o ON o.codditt = m.codditt AND o.mo_tipork = m.mm_ortipo AND o.mo_anno = m.mm_oranno
                                       AND o.mo_serie = m.mm_orserie AND o.mo_numord = m.mm_ornum AND o.mo_riga = m.mm_orriga
            WHERE m.codditt = p_ditta AND m.mm_tipork = p_tipork AND m.mm_anno = p_anno AND m.mm_serie = p_serie
              AND m.mm_numdoc = p_numdoc AND COALESCE(m.mm_ornum, 0) <> 0 LOOP
    UPDATE movord SET mo_quaeva = s.quaeva, mo_coleva = s.coleva,
           mo_flevas = CASE WHEN s.saldo OR (COALESCE(movord.mo_quant, 0) > 0 AND s.quaeva >= movord.mo_quant) THEN 'S' ELSE 'C' END
      FROM (SELECT COALESCE(sum(m.mm_quant), 0) AS quaeva, COALESCE(sum(m.mm_colli), 0) AS coleva,
                   COALESCE(bool_or(m.mm_salcon = 'S'), false) AS saldo
              FROM movmag m
             WHERE m.codditt = p_ditta AND m.mm_ortipo = r.mo_tipork AND m.mm_oranno = r.mo_anno AND m.mm_orserie = r.mo_serie
               AND m.mm_ornum = r.mo_numord AND m.mm_orriga = r.mo_riga
               AND NOT (p_flag = 1 AND m.mm_tipork = p_tipork AND m.mm_anno = p_anno AND m.mm_serie = p_serie AND m.mm_numdoc = p_numdoc)) s
     WHERE movord.codditt = p_ditta AND movord.mo_tipork = r.mo_tipork AND movord.mo_anno = r.mo_anno AND movord.mo_serie = r.mo_serie
       AND movord.mo_numord = r.mo_numord AND movord.mo_riga = r.mo_riga;
    n := n + 1;
    IF COALESCE(r.mo_codart, '') <> '' THEN
      INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase) VALUES (p_ditta, r.mo_codart, r.mo_magaz, r.mo_fase) ON CONFLICT DO NOTHING;
      UPDATE artpro SET ap_ordin = s.ordin, ap_vordin = s.vordin, ap_impeg = s.impeg, ap_vimpeg = s.vimpeg
        FROM (SELECT COALESCE(sum(CASE WHEN mo_tipork IN ('O', 'H') THEN mo_quant - COALESCE(mo_quaeva, 0) ELSE 0 END), 0) AS ordin,
                     COALESCE(sum(CASE WHEN mo_tipork IN ('O', 'H') AND COALESCE(mo_quant, 0) <> 0
                                       THEN COALESCE(mo_valore, 0) * (mo_quant - COALESCE(mo_quaeva, 0)) / mo_quant ELSE 0 END), 0) AS vordin,
                     COALESCE(sum(CASE WHEN mo_tipork IN ('R', 'Y') THEN mo_quant - COALESCE(mo_quaeva, 0) ELSE 0 END), 0) AS impeg,
                     COALESCE(sum(CASE WHEN mo_tipork IN ('R', 'Y') AND COALESCE(mo_quant, 0) <> 0
                                       THEN COALESCE(mo_valore, 0) * (mo_quant - COALESCE(mo_quaeva, 0)) / mo_quant ELSE 0 END), 0) AS vimpeg
                FROM movord WHERE codditt = p_ditta AND mo_codart = r.mo_codart AND mo_magaz = r.mo_magaz
                 AND COALESCE(mo_fase, 0) = r.mo_fase AND COALESCE(mo_flevas, ' ') <> 'S') s
       WHERE artpro.codditt = p_ditta AND artpro.ap_codart = r.mo_codart AND artpro.ap_magaz = r.mo_magaz AND artpro.ap_fase = r.mo_fase;
    END IF;
  END LOOP;
  RETURN n;
END $$;

-- bussp_artpro_ricostruisci(company, start of the year, article, warehouse, phase): the stock progressives of one
-- article in one warehouse and phase (artpro) rebuilt from the year's movements (movmag, dated by their document
-- head): each quantity and value counted with the sign its causal (tabcaum) gives that progressive.
CREATE OR REPLACE FUNCTION bussp_artpro_ricostruisci(p_ditta text, p_inizeser timestamp, p_codart text, p_magaz numeric, p_fase numeric)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase) VALUES (p_ditta, p_codart, p_magaz, p_fase) ON CONFLICT DO NOTHING;
  UPDATE artpro SET ap_esist = s.esist, ap_giaini = s.giaini, ap_carfor = s.carfor, ap_carpro = s.carpro, ap_carvar = s.carvar,
         ap_scacli = s.scacli, ap_scapro = s.scapro, ap_scavar = s.scavar, ap_rescli = s.rescli, ap_resfor = s.resfor,
         ap_vgiaini = s.vgiaini, ap_vcarfor = s.vcarfor, ap_vcarpro = s.vcarpro, ap_vcarvar = s.vcarvar, ap_vscacli = s.vscacli,
         ap_vscapro = s.vscapro, ap_vscavar = s.vscavar, ap_vrescli = s.vrescli, ap_vresfor = s.vresfor
    FROM (SELECT COALESCE(sum(m.mm_quant * c.tb_esist), 0) AS esist, COALESCE(sum(m.mm_quant * c.tb_giaini), 0) AS giaini,
                 COALESCE(sum(m.mm_quant * c.tb_carfor), 0) AS carfor, COALESCE(sum(m.mm_quant * c.tb_carpro), 0) AS carpro,
                 COALESCE(sum(m.mm_quant * c.tb_carvar), 0) AS carvar, COALESCE(sum(m.mm_quant * c.tb_scacli), 0) AS scacli,
                 COALESCE(sum(m.mm_quant * c.tb_scapro), 0) AS scapro, COALESCE(sum(m.mm_quant * c.tb_scavar), 0) AS scavar,
                 COALESCE(sum(m.mm_quant * c.tb_rescli), 0) AS rescli, COALESCE(sum(m.mm_quant * c.tb_resfor), 0) AS resfor,
                 COALESCE(sum(m.mm_valore * c.tb_vgiaini), 0) AS vgiaini, COALESCE(sum(m.mm_valore * c.tb_vcarfor), 0) AS vcarfor,
                 COALESCE(sum(m.mm_valore * c.tb_vcarpro), 0) AS vcarpro, COALESCE(sum(m.mm_valore * c.tb_vcarvar), 0) AS vcarvar,
                 COALESCE(sum(m.mm_valore * c.tb_vscacli), 0) AS vscacli, COALESCE(sum(m.mm_valore * c.tb_vscapro), 0) AS vscapro,
                 COALESCE(sum(m.mm_valore * c.tb_vscavar), 0) AS vscavar, COALESCE(sum(m.mm_valore * c.tb_vrescli), 0) AS vrescli,
                 COALESCE(sum(m.mm_valore * c.tb_vresfor), 0) AS vresfor
            FROM movmag m
            JOIN testmag t ON t.codditt = m.codditt AND t.tm_tipork = m.mm_tipork AND t.tm_anno = m.mm_anno
                          AND t.tm_serie = m.mm_serie AND t.tm_numdoc = m.mm_numdoc
            JOIN tabcaum c ON c.codditt = m.codditt AND c.tb_codcaum = m.mm_causale
           WHERE m.codditt = p_ditta AND m.mm_codart = p_codart AND m.mm_magaz = p_magaz AND m.mm_fase = p_fase
             AND t.tm_datdoc >= p_inizeser) s
   WHERE artpro.codditt = p_ditta AND artpro.ap_codart = p_codart AND artpro.ap_magaz = p_magaz AND artpro.ap_fase = p_fase;
END $$;

-- bussp_aggartpro9: the progressives of the articles, warehouses and phases of the document's rows rebuilt.
-- Returns the number of them.
CREATE OR REPLACE FUNCTION bussp_aggartpro9(p_tipork text, p_anno numeric, p_serie text, p_numdoc numeric, p_flag integer,
                                            p_inizeser timestamp, p_ndec integer, p_ditta text)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE r record; n integer := 0;
BEGIN
  FOR r IN SELECT DISTINCT mm_codart, mm_magaz, COALESCE(mm_fase, 0) AS mm_fase FROM movmag
            WHERE codditt = p_ditta AND mm_tipork = p_tipork AND mm_anno = p_anno AND mm_serie = p_serie
              AND mm_numdoc = p_numdoc AND COALESCE(mm_codart, '') <> '' LOOP
    PERFORM bussp_artpro_ricostruisci(p_ditta, p_inizeser, r.mm_codart, r.mm_magaz, r.mm_fase);
    n := n + 1;
  END LOOP;
  RETURN n;
END $$;

CREATE OR REPLACE FUNCTION bussp_bsveboll9_faggiorn2(p_tipork text, p_anno numeric, p_serie text, p_numdoc numeric, p_flag integer,
                                                     p_inizeser timestamp, p_ndec integer, p_ditta text)
RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  DELETE FROM keymag WHERE codditt = p_ditta AND km_tipork = p_tipork AND km_anno = p_anno AND km_serie = p_serie AND km_numdoc = p_numdoc;
  INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_magaz, km_aammgg, km_carscar, km_causale, km_codart, km_conto, km_fase, km_ubicaz)
  SELECT movmag.codditt, movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga, movmag.mm_magaz, testmag.tm_datdoc,
         COALESCE(tabcaum.tb_esist, 0), movmag.mm_causale, movmag.mm_codart, testmag.tm_conto, COALESCE(movmag.mm_fase, 0), movmag.mm_ubicaz FROM movmag
    INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno
                      AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc
    LEFT JOIN tabcaum ON movmag.mm_causale = tabcaum.tb_codcaum
   WHERE movmag.codditt = p_ditta AND movmag.mm_tipork = p_tipork AND movmag.mm_anno = p_anno AND movmag.mm_serie = p_serie AND movmag.mm_numdoc = p_numdoc;
  DELETE FROM keyprb WHERE codditt = p_ditta AND km_tipork = p_tipork AND km_anno = p_anno AND km_serie = p_serie AND km_numdoc = p_numdoc;
  INSERT INTO keyprb (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_magaz, km_carscar, km_codart, km_fase, km_ubicaz)
  SELECT movprb.codditt, movprb.mm_tipork, movprb.mm_anno, movprb.mm_serie, movprb.mm_numdoc, movprb.mm_riga, movprb.mm_magaz,
         COALESCE(tabcaum.tb_esist, 0), movprb.mm_codart, COALESCE(movprb.mm_fase, 0), movprb.mm_ubicaz FROM movprb
    INNER JOIN testprb ON movprb.codditt = testprb.codditt AND movprb.mm_tipork = testprb.tm_tipork AND movprb.mm_anno = testprb.tm_anno
                      AND movprb.mm_serie = testprb.tm_serie AND movprb.mm_numdoc = testprb.tm_numdoc
    LEFT JOIN tabcaum ON movprb.mm_causale = tabcaum.tb_codcaum
   WHERE movprb.codditt = p_ditta AND movprb.mm_tipork = p_tipork AND movprb.mm_anno = p_anno AND movprb.mm_serie = p_serie AND movprb.mm_numdoc = p_numdoc;
  PERFORM bussp_aggmovord9(p_tipork, p_anno, p_serie, p_numdoc, p_flag, p_ditta);
  PERFORM bussp_aggartpro9(p_tipork, p_anno, p_serie, p_numdoc, p_flag, p_inizeser, p_ndec, p_ditta);
  RETURN (SELECT count(*)::integer FROM movmag WHERE codditt = p_ditta AND mm_tipork = p_tipork AND mm_anno = p_anno AND mm_serie = p_serie AND mm_numdoc = p_numdoc);
END $$;

-- Codes the document programs keep as text (their default is " "): the port of the goods (tm_codport, an intra-EU
-- transport code, and its table's key) and the row's sub-job (mm_subcommeca); earlier files guessed numbers.
ALTER TABLE testmag ALTER COLUMN tm_codport TYPE varchar(255) USING tm_codport::varchar;
ALTER TABLE testmagc ALTER COLUMN tm_codport TYPE varchar(255) USING tm_codport::varchar;
ALTER TABLE tabmpor ALTER COLUMN tb_codmpor TYPE varchar(255) USING tb_codmpor::varchar;
ALTER TABLE movmag ALTER COLUMN mm_subcommeca TYPE varchar(255) USING mm_subcommeca::varchar;

-- Sales settings a new document takes (CLEVEBOLL.NuovoDocumento): the ENASARCO and contribution percentages.
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_perenas numeric(18,6);
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_percdp numeric(18,6);
-- ... the customer's / supplier's payment-reference kind, and the OSS settings (its article, VAT-inclusive sales, codes).
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_codrtacc integer;
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_codrtacp integer;
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_codartoss varchar(255);
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_flscorposs varchar(1);
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_ossn1 integer;
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_ossn7 integer;
-- The row's plant-installation id is a number (CLEVEBOLL selects ec_ivmid = 0).
ALTER TABLE movmag ALTER COLUMN mm_ivmid TYPE integer USING NULLIF(trim(mm_ivmid::text), '')::integer;
-- When the document was made (CLDVEBOLL.SalvaDocumento reads it back with the serial numbers).
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datcreaz timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_orcreaz numeric(18,6);

-- The movements of goods on approval (conto visione) that CLDVEBOLL.CreaSaldiCtoVisione weighs for FRMMGHLCV: the stock keys
-- (keymag, its sign km_carscar) of the lines that name an approval line in mm_cv* (a line loaded into an approval warehouse
-- names itself, the save sets it; those that return or sell its goods name it), with the line's description, notes, lot,
-- jobs, sizes (movmagtc) and its head's destination. It stands here, after the columns it reads have their types (a view keeps them).
CREATE OR REPLACE VIEW busvw_movcvis AS
SELECT keymag.codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_fase, km_magaz, km_carscar, km_causale, km_conto, km_commeca,
  movmag.mm_subcommeca AS km_subcommeca, movmag.mm_descr, movmag.mm_desint, movmag.mm_note, movmag.mm_quant, movmag.mm_lotto, movmag.mm_commeca2,
  movmag.mm_subcommeca2, movmag.mm_cvtipo, movmag.mm_cvanno, movmag.mm_cvserie, movmag.mm_cvnum, movmag.mm_cvriga, testmag.tm_coddest,
  movmagtc.mm_quant01, movmagtc.mm_quant02, movmagtc.mm_quant03, movmagtc.mm_quant04, movmagtc.mm_quant05, movmagtc.mm_quant06, movmagtc.mm_quant07, movmagtc.mm_quant08, movmagtc.mm_quant09, movmagtc.mm_quant10, movmagtc.mm_quant11, movmagtc.mm_quant12,
  movmagtc.mm_quant13, movmagtc.mm_quant14, movmagtc.mm_quant15, movmagtc.mm_quant16, movmagtc.mm_quant17, movmagtc.mm_quant18, movmagtc.mm_quant19, movmagtc.mm_quant20, movmagtc.mm_quant21, movmagtc.mm_quant22, movmagtc.mm_quant23, movmagtc.mm_quant24
FROM keymag INNER JOIN movmag ON keymag.codditt = movmag.codditt AND km_tipork = movmag.mm_tipork AND km_anno = movmag.mm_anno
  AND km_serie = movmag.mm_serie AND km_numdoc = movmag.mm_numdoc AND km_riga = movmag.mm_riga
  INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = tm_tipork AND movmag.mm_anno = tm_anno
  AND movmag.mm_serie = tm_serie AND movmag.mm_numdoc = tm_numdoc
  LEFT JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork AND movmag.mm_anno = movmagtc.mm_anno
  AND movmag.mm_serie = movmagtc.mm_serie AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga
WHERE movmag.mm_cvnum <> 0;
