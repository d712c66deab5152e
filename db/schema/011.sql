-- Part 011 (CLD__SPAF): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_conto integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_agente numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_agente2 numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_blocco varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cap varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_categ integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_claprov varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_clascon integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codbanc numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codcana integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codese integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codling integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codmast integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpag integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpcon varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_controp numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_destin integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_dtaper timestamp;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_gcons integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_listino integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_pariva varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_perfatt numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_porto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_privacy numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prov varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_stato varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_status varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ultagg timestamp;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_valuta numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_vett integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_zona integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_anno numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_claprov integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_clascon integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codalt varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codappr numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla3 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla4 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla5 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_coddb varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codmarc numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codpdon integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codroot varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codstag numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtipa numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codvar1 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controa numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controp integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_contros numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_critico varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_famprod varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gestmatr varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesubic varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gruppo integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_inesaur varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magprod numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magstock numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_scomin numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sostit varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sostituito varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sotgru integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stalist varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_tipo varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_tipprom numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicaz varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultagg timestamp;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_ordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_prenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_dtulsca timestamp;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_esist numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_prenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_qtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);

CREATE TABLE IF NOT EXISTS parstca (ar_codart varchar(50));
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS ar_codart varchar(50);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS ar_codroot varchar(255);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS ar_codvar1 varchar(255);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS lc_codart varchar(50);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS pf_codform integer;
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS pf_order varchar(50);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS pfc_codform integer;
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS pfc_nomcampo varchar(50);
ALTER TABLE parstca ADD COLUMN IF NOT EXISTS pfc_riga numeric(18,6);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_avere numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_dare numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_escomp integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,2);

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codbanc integer;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage integer;

CREATE TABLE IF NOT EXISTS tabcate (codditt varchar(12), tb_codcate numeric(18,6), PRIMARY KEY (codditt, tb_codcate));
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS tb_codcate numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_codcfam varchar(255);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codciva integer;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_codcove integer;
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_descove text;

CREATE TABLE IF NOT EXISTS tabgmer (codditt varchar(12), tb_codgmer numeric(18,6), PRIMARY KEY (codditt, tb_codgmer));
ALTER TABLE tabgmer ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabgmer ADD COLUMN IF NOT EXISTS tb_codgmer numeric(18,6);
ALTER TABLE tabgmer ADD COLUMN IF NOT EXISTS tb_desgmer text;

CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_codling integer;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codmaga integer;

CREATE TABLE IF NOT EXISTS tabmast (tb_codpcon varchar(50), tb_codmast integer, PRIMARY KEY (tb_codpcon, tb_codmast));
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codmast integer;
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga integer;

CREATE TABLE IF NOT EXISTS tabpdon (codditt varchar(12), tb_codpdon numeric(18,6), PRIMARY KEY (codditt, tb_codpdon));
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_codpdon numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_despdon text;

CREATE TABLE IF NOT EXISTS tabport (codditt varchar(12), tb_codport integer, PRIMARY KEY (codditt, tb_codport));
ALTER TABLE tabport ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabport ADD COLUMN IF NOT EXISTS tb_codport integer;

CREATE TABLE IF NOT EXISTS tabsgme (codditt varchar(12), tb_codsgme numeric(18,6), PRIMARY KEY (codditt, tb_codsgme));
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_codsgme numeric(18,6);
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_dessgme text;

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_codstat varchar(3);

CREATE TABLE IF NOT EXISTS tabtipa (codditt varchar(12), tb_codtipa numeric(18,6), PRIMARY KEY (codditt, tb_codtipa));
ALTER TABLE tabtipa ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtipa ADD COLUMN IF NOT EXISTS tb_codtipa numeric(18,6);
ALTER TABLE tabtipa ADD COLUMN IF NOT EXISTS tb_destipa text;

CREATE TABLE IF NOT EXISTS tabtpro (codditt varchar(12), tb_codtpro integer, PRIMARY KEY (codditt, tb_codtpro));
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_codtpro integer;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_destpro text;

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12), tb_codvett integer, PRIMARY KEY (codditt, tb_codvett));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_codvett integer;

CREATE TABLE IF NOT EXISTS tabzone (codditt varchar(12), tb_codzone numeric(18,6), PRIMARY KEY (codditt, tb_codzone));
ALTER TABLE tabzone ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabzone ADD COLUMN IF NOT EXISTS tb_codzone numeric(18,6);

CREATE TABLE IF NOT EXISTS ttartpro (codditt varchar(12));
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_codart varchar(50);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_fase numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_magaz numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_ordin numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS ap_prenot numeric(18,6);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ttartpro ADD COLUMN IF NOT EXISTS instid integer;

CREATE TABLE IF NOT EXISTS ttartprox (codditt varchar(12));
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_codart varchar(50);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_dtulsca timestamp;
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_esist numeric(18,6);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_ordin numeric(18,6);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS apx_prenot numeric(18,6);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ttartprox ADD COLUMN IF NOT EXISTS instid integer;

CREATE TABLE IF NOT EXISTS ttstaf (codditt varchar(12));
ALTER TABLE ttstaf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ttstaf ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstaf ADD COLUMN IF NOT EXISTS tt_desstampa varchar(50);
ALTER TABLE ttstaf ADD COLUMN IF NOT EXISTS tt_riga integer;

CREATE TABLE IF NOT EXISTS zzdcst (codditt varchar(12));
ALTER TABLE zzdcst ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE zzdcst ADD COLUMN IF NOT EXISTS codditt varchar(12);
