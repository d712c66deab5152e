-- Part 141 (CLDVEBOLL, the sales documents): the tables its SQL reads and writes that no other part's file holds,
-- in their plainest form (types from the code). testmag/movmag and CLDMGDOCU's tables: 500.sql.

CREATE TABLE IF NOT EXISTS acconti (codditt varchar(12));
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_cambio numeric(18,6);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_codciva1 integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_codciva2 integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_codvalu integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_conto integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_datacc timestamp;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_datreg timestamp;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_descrizione text;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_impacc1 numeric(18,6);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_impacc2 numeric(18,6);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_note text;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_numreg integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_progr integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tdanno integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tdnumord integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tdserie varchar(255);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tdtipork varchar(255);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmanno integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmannofatt integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmnumdoc integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmnumdocfatt integer;
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmserie varchar(255);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmseriefatt varchar(255);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmtipork varchar(255);
ALTER TABLE acconti ADD COLUMN IF NOT EXISTS ac_tmtiporkfatt varchar(255);

CREATE TABLE IF NOT EXISTS allolet (codditt varchar(12));
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_codling varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_codole integer;
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_codtag varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_default varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_destag text;
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_gestling varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_progress integer;
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_tipcamp varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_tipole varchar(255);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_valcombo numeric(18,6);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_valdata numeric(18,6);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_valdouble numeric(18,6);
ALTER TABLE allolet ADD COLUMN IF NOT EXISTS al_valtext numeric(18,6);

CREATE TABLE IF NOT EXISTS anacona (codditt varchar(12));
ALTER TABLE anacona ADD COLUMN IF NOT EXISTS acn_conaiprod varchar(255);
ALTER TABLE anacona ADD COLUMN IF NOT EXISTS acn_conto integer;
ALTER TABLE anacona ADD COLUMN IF NOT EXISTS acn_datafin timestamp;
ALTER TABLE anacona ADD COLUMN IF NOT EXISTS acn_dataini timestamp;
ALTER TABLE anacona ADD COLUMN IF NOT EXISTS acn_sotgru varchar(255);

CREATE TABLE IF NOT EXISTS clavdef (codditt varchar(12));
ALTER TABLE clavdef ADD COLUMN IF NOT EXISTS cd_anno integer;
ALTER TABLE clavdef ADD COLUMN IF NOT EXISTS cd_datdoc timestamp;
ALTER TABLE clavdef ADD COLUMN IF NOT EXISTS cd_numdoc integer;
ALTER TABLE clavdef ADD COLUMN IF NOT EXISTS cd_serie varchar(255);
ALTER TABLE clavdef ADD COLUMN IF NOT EXISTS cd_tipork varchar(255);

CREATE TABLE IF NOT EXISTS comolet (codditt varchar(12));
ALTER TABLE comolet ADD COLUMN IF NOT EXISTS vt_codtipt integer;
ALTER TABLE comolet ADD COLUMN IF NOT EXISTS vt_desval text;
ALTER TABLE comolet ADD COLUMN IF NOT EXISTS vt_ncampo integer;
ALTER TABLE comolet ADD COLUMN IF NOT EXISTS vt_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS contrda (codditt varchar(12));
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_causale integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_codart varchar(255);
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_codclaq integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_codlivq integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_codpcam integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_codtconf integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_conto integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_datini timestamp;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_fase integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_magaz integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_prog integer;
ALTER TABLE contrda ADD COLUMN IF NOT EXISTS cd_tipork varchar(255);

CREATE TABLE IF NOT EXISTS feallegati (codditt varchar(12));
ALTER TABLE feallegati ADD COLUMN IF NOT EXISTS al_anno integer;
ALTER TABLE feallegati ADD COLUMN IF NOT EXISTS al_numdoc integer;
ALTER TABLE feallegati ADD COLUMN IF NOT EXISTS al_serie varchar(255);
ALTER TABLE feallegati ADD COLUMN IF NOT EXISTS al_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedaticassa (codditt varchar(12));
ALTER TABLE fedaticassa ADD COLUMN IF NOT EXISTS cp_anno integer;
ALTER TABLE fedaticassa ADD COLUMN IF NOT EXISTS cp_numdoc integer;
ALTER TABLE fedaticassa ADD COLUMN IF NOT EXISTS cp_serie varchar(255);
ALTER TABLE fedaticassa ADD COLUMN IF NOT EXISTS cp_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedatiddt (codditt varchar(12));
ALTER TABLE fedatiddt ADD COLUMN IF NOT EXISTS dd_anno integer;
ALTER TABLE fedatiddt ADD COLUMN IF NOT EXISTS dd_numdoc integer;
ALTER TABLE fedatiddt ADD COLUMN IF NOT EXISTS dd_serie varchar(255);
ALTER TABLE fedatiddt ADD COLUMN IF NOT EXISTS dd_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedatiiva (codditt varchar(12));
ALTER TABLE fedatiiva ADD COLUMN IF NOT EXISTS ri_anno integer;
ALTER TABLE fedatiiva ADD COLUMN IF NOT EXISTS ri_numdoc integer;
ALTER TABLE fedatiiva ADD COLUMN IF NOT EXISTS ri_serie varchar(255);
ALTER TABLE fedatiiva ADD COLUMN IF NOT EXISTS ri_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedatimonof (codditt varchar(12));
ALTER TABLE fedatimonof ADD COLUMN IF NOT EXISTS rf_anno integer;
ALTER TABLE fedatimonof ADD COLUMN IF NOT EXISTS rf_numdoc integer;
ALTER TABLE fedatimonof ADD COLUMN IF NOT EXISTS rf_serie varchar(255);
ALTER TABLE fedatimonof ADD COLUMN IF NOT EXISTS rf_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedatiord (codditt varchar(12));
ALTER TABLE fedatiord ADD COLUMN IF NOT EXISTS do_anno integer;
ALTER TABLE fedatiord ADD COLUMN IF NOT EXISTS do_numdoc integer;
ALTER TABLE fedatiord ADD COLUMN IF NOT EXISTS do_serie varchar(255);
ALTER TABLE fedatiord ADD COLUMN IF NOT EXISTS do_tipork varchar(255);
ALTER TABLE fedatiord ADD COLUMN IF NOT EXISTS do_tipotag varchar(255);

CREATE TABLE IF NOT EXISTS fedatipag (codditt varchar(12));
ALTER TABLE fedatipag ADD COLUMN IF NOT EXISTS pg_anno integer;
ALTER TABLE fedatipag ADD COLUMN IF NOT EXISTS pg_numdoc integer;
ALTER TABLE fedatipag ADD COLUMN IF NOT EXISTS pg_serie varchar(255);
ALTER TABLE fedatipag ADD COLUMN IF NOT EXISTS pg_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fedatirit (codditt varchar(12));
ALTER TABLE fedatirit ADD COLUMN IF NOT EXISTS rt_anno integer;
ALTER TABLE fedatirit ADD COLUMN IF NOT EXISTS rt_numdoc integer;
ALTER TABLE fedatirit ADD COLUMN IF NOT EXISTS rt_serie varchar(255);
ALTER TABLE fedatirit ADD COLUMN IF NOT EXISTS rt_tipork varchar(255);

CREATE TABLE IF NOT EXISTS femovmag (codditt varchar(12));
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_aliq varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_codartbus varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_codivabus varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_contropbus varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_desart text;
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_fasebus integer;
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_importo numeric(18,2);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_imposta numeric(18,6);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_natura varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_prztot numeric(18,6);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_przun numeric(18,6);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_tipopr varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE femovmag ADD COLUMN IF NOT EXISTS mm_unmis varchar(255);

CREATE TABLE IF NOT EXISTS femovmagart (codditt varchar(12));
ALTER TABLE femovmagart ADD COLUMN IF NOT EXISTS mma_anno integer;
ALTER TABLE femovmagart ADD COLUMN IF NOT EXISTS mma_numdoc integer;
ALTER TABLE femovmagart ADD COLUMN IF NOT EXISTS mma_serie varchar(255);
ALTER TABLE femovmagart ADD COLUMN IF NOT EXISTS mma_tipork varchar(255);

CREATE TABLE IF NOT EXISTS femovmagex (codditt varchar(12));
ALTER TABLE femovmagex ADD COLUMN IF NOT EXISTS mme_anno integer;
ALTER TABLE femovmagex ADD COLUMN IF NOT EXISTS mme_numdoc integer;
ALTER TABLE femovmagex ADD COLUMN IF NOT EXISTS mme_serie varchar(255);
ALTER TABLE femovmagex ADD COLUMN IF NOT EXISTS mme_tipork varchar(255);

CREATE TABLE IF NOT EXISTS femovmagscon (codditt varchar(12));
ALTER TABLE femovmagscon ADD COLUMN IF NOT EXISTS mms_anno integer;
ALTER TABLE femovmagscon ADD COLUMN IF NOT EXISTS mms_numdoc integer;
ALTER TABLE femovmagscon ADD COLUMN IF NOT EXISTS mms_serie varchar(255);
ALTER TABLE femovmagscon ADD COLUMN IF NOT EXISTS mms_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fescomagg (codditt varchar(12));
ALTER TABLE fescomagg ADD COLUMN IF NOT EXISTS sm_anno integer;
ALTER TABLE fescomagg ADD COLUMN IF NOT EXISTS sm_numdoc integer;
ALTER TABLE fescomagg ADD COLUMN IF NOT EXISTS sm_serie varchar(255);
ALTER TABLE fescomagg ADD COLUMN IF NOT EXISTS sm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS fetestmag (codditt varchar(12));
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_annoorig integer;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_datadoc timestamp;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_datpar timestamp;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_dtorains timestamp;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_ndhcheckinvio varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_numdocex varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_numdocorig integer;
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_numerodoc varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_pro varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_serieorig varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_statusinvio varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_tipodoc varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_tiporkorig varchar(255);
ALTER TABLE fetestmag ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;

CREATE TABLE IF NOT EXISTS imdistrc (codditt varchar(12));
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_accodattc varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_anno integer;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_codcope varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_cons varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_costomat numeric(18,6);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_costoope numeric(18,6);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_datcons timestamp;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_idproj integer;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_ivmid integer;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_mmanno varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_mmnumdoc varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_mmriga varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_mmserie varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_mmtipork varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_note text;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_oggetto varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_opnome varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_progr varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_qtamat numeric(18,6);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_qtaope numeric(18,6);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_segno varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_serie varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_terzi varchar(255);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_totriga numeric(18,6);
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_ultagg timestamp;
ALTER TABLE imdistrc ADD COLUMN IF NOT EXISTS idc_vers varchar(255);

CREATE TABLE IF NOT EXISTS imesec (codditt varchar(12));
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_accodattc varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_anno integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_codcope varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_costomat numeric(18,6);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_costoope numeric(18,6);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_datcons timestamp;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idc integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcanno integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcidproj integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcivmid integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcprogr integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcserie integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idcvers integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_idproj integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_ivmid integer;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_mmanno varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_mmnumdoc varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_mmriga varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_mmserie varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_mmtipork varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_note text;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_oggetto varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_opnome varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_qtamat numeric(18,6);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_qtaope numeric(18,6);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_segno varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_serie varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_terzi varchar(255);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_totriga numeric(18,6);
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_ultagg timestamp;
ALTER TABLE imesec ADD COLUMN IF NOT EXISTS ies_vers varchar(255);

CREATE TABLE IF NOT EXISTS impreven (codditt varchar(12));
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_anno integer;
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_conto integer;
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_idproj integer;
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_serie varchar(255);
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_status varchar(255);
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_totcoscons numeric(18,6);
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_totfatt numeric(18,6);
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_totprogr numeric(18,6);
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_ultagg timestamp;
ALTER TABLE impreven ADD COLUMN IF NOT EXISTS ipr_vers varchar(255);

CREATE TABLE IF NOT EXISTS imprevmov (codditt varchar(12));
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_accevaso varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_anno integer;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_codart varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_colli numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_collicons numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_collifatt numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_commeca varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_costo numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_costoafin numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_costocons numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_datric timestamp;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_descr text;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_flkit varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_id integer;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_idproj integer;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_idric integer;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_ivlid varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_ktriga varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmanno varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmannoc varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmnumdoc varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmnumdocc varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmriga varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmrigac varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmserie varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmseriec varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmtipork varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_mmtiporkc varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_ordin varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_quant numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_quantcons numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_quantfatt numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_serie varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_storno varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_tipofatt varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_tiporiga varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_ultagg timestamp;
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_umprz varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_valorefatt numeric(18,6);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_vers varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_vocechius varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_vocecons varchar(255);
ALTER TABLE imprevmov ADD COLUMN IF NOT EXISTS ivm_vocefatt varchar(255);

CREATE TABLE IF NOT EXISTS mgautoconf (codditt varchar(12));
ALTER TABLE mgautoconf ADD COLUMN IF NOT EXISTS mc_mgauto varchar(255);

CREATE TABLE IF NOT EXISTS modellidoc (codditt varchar(12), md_codice varchar(255), PRIMARY KEY (codditt, md_codice));
ALTER TABLE modellidoc ADD COLUMN IF NOT EXISTS md_codice varchar(255);
ALTER TABLE modellidoc ADD COLUMN IF NOT EXISTS md_descr text;

CREATE TABLE IF NOT EXISTS movmagintra (codditt varchar(12));
ALTER TABLE movmagintra ADD COLUMN IF NOT EXISTS mmi_anno integer;
ALTER TABLE movmagintra ADD COLUMN IF NOT EXISTS mmi_numdoc integer;
ALTER TABLE movmagintra ADD COLUMN IF NOT EXISTS mmi_serie varchar(255);
ALTER TABLE movmagintra ADD COLUMN IF NOT EXISTS mmi_tipork varchar(255);
ALTER TABLE movmagintra ADD COLUMN IF NOT EXISTS mmi_x varchar(255);

CREATE TABLE IF NOT EXISTS movnest (codditt varchar(12));
ALTER TABLE movnest ADD COLUMN IF NOT EXISTS mn_docanno varchar(255);
ALTER TABLE movnest ADD COLUMN IF NOT EXISTS mn_docnum varchar(255);
ALTER TABLE movnest ADD COLUMN IF NOT EXISTS mn_docserie varchar(255);
ALTER TABLE movnest ADD COLUMN IF NOT EXISTS mn_doctipo varchar(255);
ALTER TABLE movnest ADD COLUMN IF NOT EXISTS mn_idgruppo integer;

CREATE TABLE IF NOT EXISTS movsped (codditt varchar(12));
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_anno integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_annoimp integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_annoord integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_numimp integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_numord integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_progr varchar(255);
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_rigaimp integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_rigaord integer;
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_serieimp varchar(255);
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_serieord varchar(255);
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_tiporkimp varchar(255);
ALTER TABLE movsped ADD COLUMN IF NOT EXISTS ms_tiporkord varchar(255);

CREATE TABLE IF NOT EXISTS movspezz (codditt varchar(12));
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_angtagdx varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_angtagsx varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_barra varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_codtiba varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_datacarscar timestamp;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_dataordimp timestamp;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_idgruppo integer;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_idmov integer;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_lunglatosup varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_oranno integer;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_ornum integer;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_orriga integer;
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_orserie varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_ortipo varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_qtacar numeric(18,6);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_qtaimp numeric(18,6);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_qtaord numeric(18,6);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_qtascar numeric(18,6);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_vertagdx varchar(255);
ALTER TABLE movspezz ADD COLUMN IF NOT EXISTS mz_vertagsx varchar(255);

CREATE TABLE IF NOT EXISTS nnrinnovift (codditt varchar(12));
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_anno integer;
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_impsca numeric(18,6);
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_numcontr integer;
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_numdoc integer;
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_rinnid varchar(255);
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_serie varchar(255);
ALTER TABLE nnrinnovift ADD COLUMN IF NOT EXISTS nnf_tipork varchar(255);

CREATE TABLE IF NOT EXISTS oletag (codditt varchar(12));
ALTER TABLE oletag ADD COLUMN IF NOT EXISTS ta_codtipt integer;
ALTER TABLE oletag ADD COLUMN IF NOT EXISTS ta_ncampo integer;
ALTER TABLE oletag ADD COLUMN IF NOT EXISTS ta_proposto varchar(255);

CREATE TABLE IF NOT EXISTS tabaocl (codditt varchar(12), tb_codaocl varchar(255), PRIMARY KEY (codditt, tb_codaocl));
ALTER TABLE tabaocl ADD COLUMN IF NOT EXISTS tb_desaocl text;

CREATE TABLE IF NOT EXISTS tabappa (codditt varchar(12), tb_codappa integer, PRIMARY KEY (codditt, tb_codappa));
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_desappa text;
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_conto integer;
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_idcig varchar(15);
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_idcup varchar(15);
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_riford varchar(20);
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_datord timestamp;
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_datainival timestamp;
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_datafinval timestamp;
ALTER TABLE tabappa ADD COLUMN IF NOT EXISTS tb_chiuso varchar(1);

CREATE TABLE IF NOT EXISTS taberog (tb_coderog varchar(255), PRIMARY KEY (tb_coderog));
ALTER TABLE taberog ADD COLUMN IF NOT EXISTS tb_deserog text;

CREATE TABLE IF NOT EXISTS tabmacc (codditt varchar(12), tb_codmacc integer, PRIMARY KEY (codditt, tb_codmacc));
ALTER TABLE tabmacc ADD COLUMN IF NOT EXISTS tb_desmacc text;

CREATE TABLE IF NOT EXISTS tabpepr (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabpepr ADD COLUMN IF NOT EXISTS tb_clavman varchar(255);
ALTER TABLE tabpepr ADD COLUMN IF NOT EXISTS tb_rifbolleautmes varchar(255);

CREATE TABLE IF NOT EXISTS testmagintra (codditt varchar(12));
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_anno integer;
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_datregef timestamp;
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_fatt varchar(255);
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_fatt_numdoc varchar(255);
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_fatt_x varchar(255);
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_numdoc integer;
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_numregef integer;
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_serie varchar(255);
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_tipork varchar(255);
ALTER TABLE testmagintra ADD COLUMN IF NOT EXISTS tmi_x varchar(255);

CREATE TABLE IF NOT EXISTS testspedac (codditt varchar(12));
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_anno integer;
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_annoac integer;
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_numdoc integer;
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_progr varchar(255);
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_serie varchar(255);
ALTER TABLE testspedac ADD COLUMN IF NOT EXISTS ta_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testviag (codditt varchar(12), tv_codviag integer, PRIMARY KEY (codditt, tv_codviag));
ALTER TABLE testviag ADD COLUMN IF NOT EXISTS tv_codviag integer;
ALTER TABLE testviag ADD COLUMN IF NOT EXISTS tv_descr text;

CREATE TABLE IF NOT EXISTS valtiba (codditt varchar(12));
ALTER TABLE valtiba ADD COLUMN IF NOT EXISTS vl_codbarra varchar(255);
ALTER TABLE valtiba ADD COLUMN IF NOT EXISTS vl_codtiba varchar(255);
ALTER TABLE valtiba ADD COLUMN IF NOT EXISTS vl_lungbarra varchar(255);
-- The objects attached to a document (allole, 024): the signature's description and the class of a linked object.
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_descr text;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_codaocl varchar(255);
-- The journal lines that the automatic accruals of delivery notes write (CLDVEBOLL.ScriviStanziamentiAutomatici) carry this flag.
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_flstanz varchar(1);

-- The procedures that CLDVEBOLL.ApriDocumento runs (the SQL Server stand-in turns "bussp_x a, b" into SELECT * FROM bussp_x(a, b)):
-- the header / the lines of one document, of testmag/movmag (p_prb 0) or, for the types W and ")", of testprb/movprb (p_prb 1, given
-- in the shape of testmag/movmag). Number -1 (a new document) gives no rows, with the columns. The lines come in row order.
-- The header comes with the decoded columns the original procedure gives beside testmag's own (the entity's head hooks read
-- and write them): the account's kind (anagra.an_tipo, C customer / F supplier), its name, and the warehouse causal's
-- description. Their row type is testmag_apri: a table that INHERITS testmag (it follows testmag's columns) plus those; no rows.
CREATE TABLE IF NOT EXISTS testmag_apri (xx_tipo varchar(1), xx_conto text, xx_causale text) INHERITS (testmag);
-- ... and the decoded columns the document screen binds to its head (descriptions of the codes, the price-to-print flag, the
-- total quantity): the procedure gives the warehouses', payment's and price flag's; the entity's head hooks fill the others (CLDVEBOLL adds
-- its own decoded columns itself).
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_causcap text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_caustra text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen10 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen2 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen3 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen4 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen5 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen6 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen7 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen8 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codagen9 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codbanc text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codcena text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codcfam text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codcli text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_coddest text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_coddest2 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_coddivi text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codese text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codntra text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codpaga text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codport text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codrsta text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_codstag text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_contfatt text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_controp text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_magaz text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_magaz2 text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_magimp text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_porto text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_tipobf text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_przbol varchar(1);
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_totquant numeric(18,6);
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_valuta text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_vettor text;
ALTER TABLE testmag_apri ADD COLUMN IF NOT EXISTS xx_vettor2 text;
-- The procedures name columns that later schema files add: their bodies are checked when they run.
SET check_function_bodies = off;
DROP FUNCTION IF EXISTS bussp_bsveboll_apritestmag(integer, text, text, integer, text, integer);
CREATE FUNCTION bussp_bsveboll_apritestmag(p_prb integer, p_ditta text, p_tipork text, p_anno integer, p_serie text, p_numdoc integer)
RETURNS SETOF testmag_apri LANGUAGE sql STABLE AS $$
  SELECT (jsonb_populate_record(NULL::testmag_apri, r.j || jsonb_build_object(
           'xx_tipo', COALESCE((SELECT a.an_tipo FROM anagra a WHERE a.codditt = p_ditta AND a.an_conto = (r.j->>'tm_conto')::numeric), ''),
           'xx_conto', COALESCE((SELECT trim(COALESCE(a.an_descr1, '') || ' ' || COALESCE(a.an_descr2, '')) FROM anagra a
                                  WHERE a.codditt = p_ditta AND a.an_conto = (r.j->>'tm_conto')::numeric), ''),
           'xx_causale', COALESCE((SELECT c.tb_descaum FROM tabcaum c WHERE c.tb_codcaum = (r.j->>'tm_causale')::numeric), ''),
           'xx_magaz', COALESCE((SELECT m.tb_desmaga FROM tabmaga m WHERE m.codditt = p_ditta AND m.tb_codmaga = (r.j->>'tm_magaz')::numeric), ''),
           'xx_magaz2', COALESCE((SELECT m.tb_desmaga FROM tabmaga m WHERE m.codditt = p_ditta AND m.tb_codmaga = (r.j->>'tm_magaz2')::numeric), ''),
           'xx_codpaga', COALESCE((SELECT g.tb_despaga FROM tabpaga g WHERE g.tb_codpaga = (r.j->>'tm_codpaga')::numeric), ''),
           -- prices printed on the note: the head's choice (tm_przstp 0/2 no, 1/3 yes), else (4) the kind of note's
           'xx_przbol', CASE WHEN (r.j->>'tm_przstp')::numeric IN (0, 2) THEN 'N' WHEN (r.j->>'tm_przstp')::numeric IN (1, 3) THEN 'S'
                             ELSE COALESCE((SELECT CASE WHEN b.tb_przbol::text = 'S' THEN 'S' ELSE 'N' END FROM tabtpbf b
                                            WHERE b.codditt = p_ditta AND b.tb_codtpbf = (r.j->>'tm_tipobf')::numeric), 'N') END))).*
    FROM (
      SELECT to_jsonb(t) AS j FROM testmag t
       WHERE p_prb = 0 AND t.codditt = p_ditta AND t.tm_tipork = p_tipork AND t.tm_anno = p_anno AND t.tm_serie = p_serie AND t.tm_numdoc = p_numdoc
      UNION ALL
      SELECT to_jsonb(t) FROM testprb t
       WHERE p_prb = 1 AND t.codditt = p_ditta AND t.tm_tipork = p_tipork AND t.tm_anno = p_anno AND t.tm_serie = p_serie AND t.tm_numdoc = p_numdoc
    ) r
$$;

-- The lines come with the computed columns the original procedure gives beside movmag's own (CLEVEBOLL.SetDefaultValueMovmag
-- and the grid read them): the project-management quantities/values of the row's task still to distribute, residual and
-- remaining (no project tasks here: 0), its task id as text, the task's side, grouped-estimate and cost-management flags (as
-- a new row gets them), the customer's article code (CLDVEBOLL fills it from codarfo) and the VAT-inclusive row value (for
-- documents with VAT-inclusive prices, tm_scorpo 'S': the row's discounts, then the head's, rounded to 2 decimals; CLDVEBOLL
-- recomputes it with the company's decimals). Their row type is movmag_apri: a table that INHERITS movmag (so it follows
-- every column later added to or changed in movmag) plus those columns; it holds no rows.
CREATE TABLE IF NOT EXISTS movmag_apri (xxo_pmqtadisda numeric(18,6), xxo_pmvaldisda numeric(18,6), xxo_pmqtares numeric(18,6),
  xxo_pmvalres numeric(18,6), xxo_pmqtarim numeric(18,6), xxo_pmvalrim numeric(18,6), xxo_pmtaskid varchar(255), xxo_darave varchar(1),
  xxo_prevgrup varchar(1), xxo_gestcost varchar(1), xxo_codarfo varchar(255), xxo_valrigaic numeric(18,6)) INHERITS (movmag);
-- ... and the article's management flags (job, lots, serial numbers, locations, phases: artico ar_gescomm ...), and the row
-- causal's stock sign and kind (tabcaum tb_esist, tb_testci).
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_gescomm varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_geslotti varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_gestmatr varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_gesubic varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_gesfasi varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_esist integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_testci varchar(1);
-- ... the row causal's linked causal, work-account causals and kind, the same of the second causal (mm_causale2), the
-- work-account flag of the row's warehouses (tabmaga tb_flclavo of mm_magaz / mm_magaz2), the article's size table and option kind.
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_tipcaum varchar(1);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_testci varchar(255);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_causec integer;
ALTER TABLE movmag_apri ALTER COLUMN xxo_causec TYPE integer;
-- The linked (secondary) causal is a causal code, a whole number as tb_codcaum (the row takes it as text into ec_causale2).
ALTER TABLE tabcaum ALTER COLUMN tb_causec TYPE integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_causale text;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_codcacalv integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_codcacadd integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_tipcaum varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_esist2 integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_testci2 varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_codcacalv2 integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_codcacadd2 integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_tipcaum2 varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_flclavo varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_flclavo2 varchar(1);
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_codtagl integer;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_tipoopz varchar(1);
-- ... and the last update of the order row (or pro-forma row) a row takes, which CLDVEBOLL.ApriDocumentoCaricaTimestamp fills
-- and the save (GetTimeStampTestmagOrdin) compares with the order row's, to tell a change made by someone else meanwhile.
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_orultagg timestamp;
ALTER TABLE movmag_apri ADD COLUMN IF NOT EXISTS xxo_npultagg timestamp;
DROP FUNCTION IF EXISTS bussp_bsveboll_aprimovmag(integer, text, text, integer, text, integer, integer);
CREATE FUNCTION bussp_bsveboll_aprimovmag(p_prb integer, p_ditta text, p_tipork text, p_anno integer, p_serie text, p_numdoc integer, p_ordrig integer)
RETURNS SETOF movmag_apri LANGUAGE sql STABLE AS $$
  SELECT (jsonb_populate_record(NULL::movmag_apri, r.j || jsonb_build_object(
           'xxo_pmqtadisda', 0, 'xxo_pmvaldisda', 0, 'xxo_pmqtares', 0, 'xxo_pmvalres', 0, 'xxo_pmqtarim', 0, 'xxo_pmvalrim', 0,
           'xxo_pmtaskid', COALESCE(r.j->>'mm_pmtaskid', ''), 'xxo_darave', '', 'xxo_prevgrup', 'N', 'xxo_gestcost', '1', 'xxo_codarfo', '',
           'xxo_valrigaic', CASE WHEN t.tm_scorpo = 'S' THEN round(round(
               COALESCE((r.j->>'mm_preziva')::numeric, 0) * COALESCE((r.j->>'mm_quant')::numeric, 0) / NULLIF((r.j->>'mm_perqta')::numeric, 0)
               * (100 - COALESCE((r.j->>'mm_scont1')::numeric, 0)) / 100 * (100 - COALESCE((r.j->>'mm_scont2')::numeric, 0)) / 100
               * (100 - COALESCE((r.j->>'mm_scont3')::numeric, 0)) / 100 * (100 - COALESCE((r.j->>'mm_scont4')::numeric, 0)) / 100
               * (100 - COALESCE((r.j->>'mm_scont5')::numeric, 0)) / 100 * (100 - COALESCE((r.j->>'mm_scont6')::numeric, 0)) / 100
               * (100 - COALESCE((r.j->>'mm_scontp')::numeric, 0)) / 100 - COALESCE((r.j->>'mm_scontv')::numeric, 0), 2)
               * (100 - COALESCE(t.tm_scont1, 0)) / 100 * (100 - COALESCE(t.tm_scont2, 0)) / 100 * (100 - COALESCE(t.tm_scopag, 0)) / 100, 2)
             ELSE 0 END)
         || COALESCE((SELECT jsonb_build_object('xxo_gescomm', ar.ar_gescomm, 'xxo_geslotti', ar.ar_geslotti, 'xxo_gestmatr', ar.ar_gestmatr,
                                                'xxo_gesubic', ar.ar_gesubic, 'xxo_gesfasi', ar.ar_gesfasi, 'xxo_codtagl', ar.ar_codtagl,
                                                'xxo_tipoopz', ar.ar_tipoopz)
                        FROM artico ar WHERE ar.codditt = p_ditta AND ar.ar_codart = r.j->>'mm_codart'), '{}'::jsonb)
         || COALESCE((SELECT jsonb_build_object('xxo_esist', c.tb_esist, 'xxo_testci', c.tb_testci, 'xxo_causec', c.tb_causec,
                                                'xxo_codcacalv', c.tb_codcacalv, 'xxo_codcacadd', c.tb_codcacadd, 'xxo_tipcaum', c.tb_tipcaum, 'xxo_causale', c.tb_descaum)
                        FROM tabcaum c WHERE c.tb_codcaum = (r.j->>'mm_causale')::numeric), '{}'::jsonb)
         || COALESCE((SELECT jsonb_build_object('xxo_esist2', c.tb_esist, 'xxo_testci2', c.tb_testci, 'xxo_codcacalv2', c.tb_codcacalv,
                                                'xxo_codcacadd2', c.tb_codcacadd, 'xxo_tipcaum2', c.tb_tipcaum)
                        FROM tabcaum c WHERE c.tb_codcaum = (r.j->>'mm_causale2')::numeric), '{}'::jsonb)
         || jsonb_build_object(
              'xxo_flclavo', (SELECT g.tb_flclavo FROM tabmaga g WHERE g.codditt = p_ditta AND g.tb_codmaga = (r.j->>'mm_magaz')::numeric),
              'xxo_flclavo2', (SELECT g.tb_flclavo FROM tabmaga g WHERE g.codditt = p_ditta AND g.tb_codmaga = (r.j->>'mm_magaz2')::numeric)))).*
    FROM (
      SELECT to_jsonb(m) AS j FROM movmag m
       WHERE p_prb = 0 AND m.codditt = p_ditta AND m.mm_tipork = p_tipork AND m.mm_anno = p_anno AND m.mm_serie = p_serie AND m.mm_numdoc = p_numdoc
      UNION ALL
      SELECT to_jsonb(m) FROM movprb m
       WHERE p_prb = 1 AND m.codditt = p_ditta AND m.mm_tipork = p_tipork AND m.mm_anno = p_anno AND m.mm_serie = p_serie AND m.mm_numdoc = p_numdoc
    ) r
    LEFT JOIN bussp_bsveboll_apritestmag(p_prb, p_ditta, p_tipork, p_anno, p_serie, p_numdoc) t ON true
   ORDER BY (r.j->>'mm_riga')::integer
$$;
-- Columns of existing tables that CLDVEBOLL.ApriDocumento reads (found running it).
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_controp integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codcena integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codcfam varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_codmacc integer;
ALTER TABLE tabcent ADD COLUMN IF NOT EXISTS tb_predomin varchar(1);
-- tabcove has only its own description (tb_descove): the descriptions of the other tables that CLDVEBOLL's and CLDVEFDIN's queries
-- join beside it (unqualified, e.g. tb_descena) were also given to it (128.sql) and make those queries ambiguous: they go.
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desbanc;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_descage;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_descaum;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_descena;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_descfam;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desciva;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desmaga;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desmpor;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desntra;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_despaga;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desport;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desrsta;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desstag;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_destpbf;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desvalu;
ALTER TABLE tabcove DROP COLUMN IF EXISTS tb_desvett;
-- mc_carscar is the sign of a link (1 a load, -1 an unload): CLDVEBOLL multiplies and compares it as a number.
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_carscar integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_conto integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_flevas varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_inanno integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_incodart varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_incodmaga integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_indatdoc timestamp;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_innum integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_inquant numeric(18,6);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_inriga integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_inserie varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_intipo varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_mgauto varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_ouanno integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_oucodmaga integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_oudatdoc timestamp;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_ounum integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_ouriga integer;
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_ouserie varchar(255);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_outipo varchar(255);
-- The rest of a subcontracting link that CLEVEBOLL.AggMovcla, FRMVECLAV and CLEMGDOCU.ScriviMovCla write.
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_incolli numeric(18,6);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_oucodart varchar(50);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_ouquant numeric(18,6);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_oucolli numeric(18,6);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_coefcons numeric(18,8);
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS mc_note text;
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_fase integer;
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_matric varchar(255);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_quant numeric(18,6);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_riga integer;
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_rigaa integer;
-- The CONAI detail of a row as CLEVEBOLL writes and groups it (cleveboll.95 AggiornaConai, ScriviRigheDaConai, TestPreSalvaTestmag_CheckConai).
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_perescon numeric(18,6);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_conaiprod varchar(1);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_descresenzione varchar(255);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_composiz varchar(255);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_note text;
ALTER TABLE proesec ADD COLUMN IF NOT EXISTS pes_commeca integer;
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_anno integer;
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_numdoc integer;
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_serie varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_tipork varchar(255);
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_codice integer;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_commeca integer;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_controp integer;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codleaddest integer;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_codoppo integer;
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_ole bytea;
-- testmagc columns that CLDVEBOLL.ApriDocumento decodes.
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes2 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes3 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes4 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes5 integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codtes6 integer;
-- The fictitious-invoice flag is the VAT register's (tabduri.tb_ftfig, as every query reads it) and the numbering kind is the
-- numerator's (tabnuma.tb_numtipo): the copies earlier files gave the other table make CLDVEBOLL.IsFatturaFigurativa's join of
-- the two ambiguous, so they go.
ALTER TABLE tabnuma DROP COLUMN IF EXISTS tb_ftfig;
ALTER TABLE tabduri DROP COLUMN IF EXISTS tb_numtipo;
-- The parameters of a document's serial-number update (CLDVEBOLL, on save).
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_agganmatr varchar(1);
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_agganmatrtpbf varchar(1);
-- The spare parts' links to the document that transferred or invoiced them (CLDVEBOLL, on save and delete).
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_fltrasf varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_trtipork varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_tranno integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_trserie varchar(3);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_trnum integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_trriga integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_fatturato varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmtiporkf varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmannof integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmserief varchar(3);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmnumdocf integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmrigaf integer;
-- The kind of delivery note's flag that a document's opening decodes (CLDVEBOLL).
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_flmovsalini varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_flapcdp varchar(1);
-- The agents' commissions 3 to 10 of a document's head (CLEVEBOLL reads and totals them).
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov5 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov6 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov7 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov8 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov9 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totprov10 numeric(18,6);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_mandatiagente varchar(1);
-- A document's foreign postage rows, removed with the document (CLDVEBOLL.DeleteDoc).
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_tipo varchar(1);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_tipork varchar(1);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_anno integer;
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_serie varchar(3);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_numdoc integer;
-- A DDT type's "prices on the delivery note" flag is S/N (CLDVEBOLL's print of the documents picked in
-- the list reads it as xx_przbol and sets 'S' or 'N' there).
ALTER TABLE tabtpbf ALTER COLUMN tb_przbol TYPE varchar(1) USING tb_przbol::varchar;
-- The CONAI components of an article (artcona) that a row typed in FRMVEBOLL reads (CLDVEBOLL.GetArticoFigliconai): by phase,
-- validity dates and use code, of the articles that manage CONAI (artico.ar_gescon).
CREATE TABLE IF NOT EXISTS artcona (codditt varchar(12));
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_codart varchar(255);
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_riga integer;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_fase integer;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_datini timestamp;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_datfin timestamp;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_codutcn integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescon varchar(1);
-- The prices printed on a DDT, by customer and by destination (CLDVEBOLL.RitornaStampaPrezzi, on a copy of a document).
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_przstpddte integer DEFAULT 0;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipoprzstpddte integer DEFAULT 0;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_przstpddte integer DEFAULT 0;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_tipoprzstpddte integer DEFAULT 0;
-- The extended number of a document (FRMVEBOLL's testac.tm_numdocex, cleared on a copy).
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_numdocex varchar(255);
-- A warehouse that keeps passive subcontracting from production commitments (tb_gestipcl S/N): the save's check of a DDT's loading rows (CLEVEBOLL.16) and FRMVEBOLL read it.
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_gestipcl varchar(1) DEFAULT 'N';
-- The shipment of an order row (movord.mo_codviag): a DDT that takes the row takes it into its head (CLEVEBOLL.ScriviRigaOrd).
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codviag integer;
