-- Part 219 (CLDMGARTI): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artacce (codditt varchar(12));
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_codart varchar(255);
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_codartas varchar(255);
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_note text;
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_opnome varchar(255);
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_tipo varchar(255);
ALTER TABLE artacce ADD COLUMN IF NOT EXISTS apa_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artclas1 (codditt varchar(12));
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_descla1 text;

CREATE TABLE IF NOT EXISTS artclas2 (codditt varchar(12));
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_descla2 text;

CREATE TABLE IF NOT EXISTS artclas3 (codditt varchar(12));
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_descla3 text;

CREATE TABLE IF NOT EXISTS artclas4 (codditt varchar(12));
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_descla4 text;

CREATE TABLE IF NOT EXISTS artclas5 (codditt varchar(12));
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla5 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_descla5 text;

CREATE TABLE IF NOT EXISTS artcona (codditt varchar(12));
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_codart varchar(255);
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_codfigli varchar(255);
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_desfigli text;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_quant numeric(18,6);
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_riga integer;
ALTER TABLE artcona ADD COLUMN IF NOT EXISTS ak_ump numeric(18,6);

CREATE TABLE IF NOT EXISTS artconf (codditt varchar(12));
ALTER TABLE artconf ADD COLUMN IF NOT EXISTS ac_codart varchar(255);

CREATE TABLE IF NOT EXISTS artest (codditt varchar(12));
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codart varchar(255);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codartf varchar(255);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codmarc integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_forn integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codlavo integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fcorrlt numeric(18,6);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_livmindb numeric(18,6);
-- The stock warehouse of a phase: 141 CLDVEBOLL.Nufe_ApriCorpoFattElettr (CLDVEBOLL.33) gives it to an e-invoice row of a phase-managed article.
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_magstock integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_makebuy numeric(18,6);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_opnome varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_rrfence numeric(18,6);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_cartcanas varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_cartcanol varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_cartric varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_claprov integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_clascon integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codappr numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_coddica varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_coddicv varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codimba numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codmarc numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codpdon integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codseat numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtcdc numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtlox numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codvuo numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controa numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controp integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_contros numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_famprod varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gruppo integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magprod numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magstock numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_numecr integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_reparto numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sotgru integer;

CREATE TABLE IF NOT EXISTS artkit (codditt varchar(12));
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_codart varchar(255);
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_codfigli varchar(255);
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_colli numeric(18,6);
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_desfigli text;
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_quant numeric(18,6);
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_riga integer;
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_ump varchar(255);
ALTER TABLE artkit ADD COLUMN IF NOT EXISTS ak_unmis varchar(255);

CREATE TABLE IF NOT EXISTS artmaga (codditt varchar(12));
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_codart varchar(255);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_codmaga numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_fase numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ggragg numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_indrot numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_maxlotto numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_minord numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_opnome varchar(255);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_perragg numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_polriord numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_scomax numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_scomin numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_scominpk numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_scosic numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_sublotto numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicaz numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicpr numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicri numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicst numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicus numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artprom (codditt varchar(12));
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codart varchar(255);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_coddpro integer;
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codtpro numeric(18,6);

CREATE TABLE IF NOT EXISTS artval (codditt varchar(12));
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_codart varchar(255);
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_codvalu numeric(18,6);
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_descr text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_desint text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_note text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_ultagg timestamp;

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datagg timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datins timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_oragg numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_orins numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tipo varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS camtipa (codditt varchar(12));
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_codtipa numeric(18,6);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_codvari varchar(255);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_descamp text;
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_flcamporic varchar(255);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_flurl varchar(255);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_gestling numeric(18,6);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_linkpr numeric(18,6);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_linkric numeric(18,6);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_multi varchar(1);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_ncampo numeric(18,6);
ALTER TABLE camtipa ADD COLUMN IF NOT EXISTS ct_tipcamp numeric(18,6);

CREATE TABLE IF NOT EXISTS casellx (codditt varchar(12));
ALTER TABLE casellx ADD COLUMN IF NOT EXISTS ca_codconf varchar(255);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS compcax (codditt varchar(12));
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codart varchar(255);

CREATE TABLE IF NOT EXISTS compchp (codditt varchar(12));
ALTER TABLE compchp ADD COLUMN IF NOT EXISTS cch_codart varchar(255);

CREATE TABLE IF NOT EXISTS composip (codditt varchar(12));
ALTER TABLE composip ADD COLUMN IF NOT EXISTS co_codart varchar(255);

CREATE TABLE IF NOT EXISTS composis (codditt varchar(12));
ALTER TABLE composis ADD COLUMN IF NOT EXISTS cs_codart varchar(255);

CREATE TABLE IF NOT EXISTS composix (codditt varchar(12));
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codart varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codconf varchar(255);

CREATE TABLE IF NOT EXISTS comtipa (codditt varchar(12));
ALTER TABLE comtipa ADD COLUMN IF NOT EXISTS vt_codtipa numeric(18,6);
ALTER TABLE comtipa ADD COLUMN IF NOT EXISTS vt_desval text;
ALTER TABLE comtipa ADD COLUMN IF NOT EXISTS vt_ncampo numeric(18,6);
ALTER TABLE comtipa ADD COLUMN IF NOT EXISTS vt_valore varchar(255);

CREATE TABLE IF NOT EXISTS distbas (codditt varchar(12), db_coddb varchar(255), PRIMARY KEY (codditt, db_coddb));
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS db_coddb varchar(255);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_netto varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_note text;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS lotcdef (codditt varchar(12));
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_codart varchar(255);

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(255);

CREATE TABLE IF NOT EXISTS movdimot (codditt varchar(12));
ALTER TABLE movdimot ADD COLUMN IF NOT EXISTS mdc_codart varchar(255);

CREATE TABLE IF NOT EXISTS perprov (codditt varchar(12));
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clpran integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clprar integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codart varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codcage integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_coddest integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codtpro integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_conto integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datscad timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_provv numeric(18,6);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_ultagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_unmis varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_vprovv numeric(18,6);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), rp_idaz varchar(50), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

CREATE TABLE IF NOT EXISTS release (rel_sw varchar(20), rel_maior integer, PRIMARY KEY (rel_sw));
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_pers varchar(30);
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_sw varchar(20);

CREATE TABLE IF NOT EXISTS sconti (codditt varchar(12));
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_aquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscan integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscar integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codart varchar(255);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_coddest integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codtpro integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_conto integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_daquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datagg timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datscad timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_fase integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont1 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont2 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont3 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont4 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont5 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont6 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_ultagg timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_unmis varchar(255);

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabappr (codditt varchar(12), tb_codappr numeric(18,6), PRIMARY KEY (codditt, tb_codappr));
ALTER TABLE tabappr ADD COLUMN IF NOT EXISTS tb_desappr text;

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_descove text;

CREATE TABLE IF NOT EXISTS tabcpar (codditt varchar(12), tb_codcpar numeric(18,6), PRIMARY KEY (codditt, tb_codcpar));
ALTER TABLE tabcpar ADD COLUMN IF NOT EXISTS tb_descpar text;

CREATE TABLE IF NOT EXISTS tabcsar (codditt varchar(12), tb_codcsar numeric(18,6), PRIMARY KEY (codditt, tb_codcsar));
ALTER TABLE tabcsar ADD COLUMN IF NOT EXISTS tb_descsar text;

CREATE TABLE IF NOT EXISTS tabcvuo (codditt varchar(12), tb_codcvuo numeric(18,6), PRIMARY KEY (codditt, tb_codcvuo));
ALTER TABLE tabcvuo ADD COLUMN IF NOT EXISTS tb_descvuo text;

CREATE TABLE IF NOT EXISTS tabdica (tb_coddica varchar(255), PRIMARY KEY (tb_coddica));
ALTER TABLE tabdica ADD COLUMN IF NOT EXISTS tb_desdica text;

CREATE TABLE IF NOT EXISTS tabdicv (codditt varchar(12), tb_coddicv varchar(255), PRIMARY KEY (codditt, tb_coddicv));
ALTER TABLE tabdicv ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabdicv ADD COLUMN IF NOT EXISTS tb_desdicv text;

CREATE TABLE IF NOT EXISTS tabdpro (codditt varchar(12), tb_coddpro numeric(18,6), PRIMARY KEY (codditt, tb_coddpro));
ALTER TABLE tabdpro ADD COLUMN IF NOT EXISTS tb_desdpro text;

CREATE TABLE IF NOT EXISTS tabgmer (codditt varchar(12), tb_codgmer numeric(18,6), PRIMARY KEY (codditt, tb_codgmer));
ALTER TABLE tabgmer ADD COLUMN IF NOT EXISTS tb_desgmer text;

CREATE TABLE IF NOT EXISTS tabimba (codditt varchar(12), tb_codimba numeric(18,6), PRIMARY KEY (codditt, tb_codimba));
ALTER TABLE tabimba ADD COLUMN IF NOT EXISTS tb_desimba text;

CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS alv_codling numeric(18,6);

CREATE TABLE IF NOT EXISTS tablotx (codditt varchar(12), tb_codlotx numeric(18,6), PRIMARY KEY (codditt, tb_codlotx));
ALTER TABLE tablotx ADD COLUMN IF NOT EXISTS tb_deslotx text;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS tabmarc (codditt varchar(12), tb_codmarc numeric(18,6), PRIMARY KEY (codditt, tb_codmarc));
ALTER TABLE tabmarc ADD COLUMN IF NOT EXISTS tb_desmarc text;

CREATE TABLE IF NOT EXISTS tabnuma (codditt varchar(12), tb_numtipo varchar(255), tb_numserie bpchar, tb_numcodl integer, PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl));
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numcodl integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numserie bpchar;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numtipo varchar(255);

CREATE TABLE IF NOT EXISTS tabpdon (codditt varchar(12), tb_codpdon numeric(18,6), PRIMARY KEY (codditt, tb_codpdon));
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_despdon text;

CREATE TABLE IF NOT EXISTS tabrear (codditt varchar(12), tb_codrear numeric(18,6), PRIMARY KEY (codditt, tb_codrear));
ALTER TABLE tabrear ADD COLUMN IF NOT EXISTS tb_desrear text;

CREATE TABLE IF NOT EXISTS tabseat (codditt varchar(12), tb_codseat numeric(18,6), PRIMARY KEY (codditt, tb_codseat));
ALTER TABLE tabseat ADD COLUMN IF NOT EXISTS tb_desseat text;

CREATE TABLE IF NOT EXISTS tabsgme (codditt varchar(12), tb_codsgme numeric(18,6), PRIMARY KEY (codditt, tb_codsgme));
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_dessgme text;

CREATE TABLE IF NOT EXISTS tabtcdc (tb_codtcdc integer, PRIMARY KEY (tb_codtcdc));
ALTER TABLE tabtcdc ADD COLUMN IF NOT EXISTS tb_destcdc text;

CREATE TABLE IF NOT EXISTS tabtipa (codditt varchar(12), tb_codtipa numeric(18,6), PRIMARY KEY (codditt, tb_codtipa));
ALTER TABLE tabtipa ADD COLUMN IF NOT EXISTS tb_destipa text;

CREATE TABLE IF NOT EXISTS tabtpro (codditt varchar(12), tb_codtpro integer, PRIMARY KEY (codditt, tb_codtpro));
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_destpro text;

CREATE TABLE IF NOT EXISTS tabvari (codditt varchar(12), tb_codvari varchar(255), PRIMARY KEY (codditt, tb_codvari));
ALTER TABLE tabvari ADD COLUMN IF NOT EXISTS tb_desvari text;

CREATE TABLE IF NOT EXISTS tb_nomtabcs (arcs_codart varchar(255));

CREATE TABLE IF NOT EXISTS valarti (codditt varchar(12));
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_codart varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_codartl varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_codling numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_codtipa numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_codvari varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_descamp text;
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_desval text;
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_desvvar text;
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_flcamporic varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_flurl varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_gestling numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_index numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_linkpr numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_linkric numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_multi varchar(1);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_ncampo numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_tipcamp integer;
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_valcombo varchar(255);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_valdata numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_valdouble numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_valtext numeric(18,6);
ALTER TABLE valarti ADD COLUMN IF NOT EXISTS alv_valvari numeric(18,6);

CREATE TABLE IF NOT EXISTS valvari (codditt varchar(12));
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_codvari varchar(255);
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_desvvar text;
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_valvari varchar(255);
