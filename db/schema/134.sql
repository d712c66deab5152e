-- Part 134 (CLD__ANDB, the anonymisation of a company's data): the tables and columns its
-- statements rewrite, in their plainest form; tables that other parts define keep their keys there.

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags1 text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codanaz integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags2 text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azindir text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodf text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azpiva text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcognome text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aznome text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztelef text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azfaxtlx text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azemail text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azwebsite text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azwebuid text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azwebpwd text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodfisest text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azsiglaric text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcell text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azestpariva text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrifriba text;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcc text;

CREATE TABLE IF NOT EXISTS anazul (codditt varchar(12));
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_nomdest text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_coddest integer;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_nomdest2 text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_inddest text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_telef text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_codfis text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_pariva text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_faxtlx text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_email text;
ALTER TABLE anazul ADD COLUMN IF NOT EXISTS ul_codfisest text;

CREATE TABLE IF NOT EXISTS anagen (codditt varchar(12));
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_descr1 text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_codanag integer;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_descr2 text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_indir text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_codfis text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_pariva text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_telef text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_faxtlx text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_note text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_note2 text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_email text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_website text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_webuid text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_webpwd text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_codfisest text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_cell text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_cognome text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_nome text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_siglaric text;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_estpariva text;

CREATE TABLE IF NOT EXISTS anasto (codditt varchar(12));
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_descr1 text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_codanag integer;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_descr2 text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_indir text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_codfis text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_pariva text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_telef text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_faxtlx text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_note text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_note2 text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_email text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_website text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_webuid text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_webpwd text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_codfisest text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_cell text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_cognome text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_nome text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_siglaric text;
ALTER TABLE anasto ADD COLUMN IF NOT EXISTS as_estpariva text;

CREATE TABLE IF NOT EXISTS destgen (codditt varchar(12));
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_nomdest text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_nomdest2 text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_inddest text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_telef text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_codfis text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_pariva text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_faxtlx text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_email text;
ALTER TABLE destgen ADD COLUMN IF NOT EXISTS dd_codfisest text;

CREATE TABLE IF NOT EXISTS deststo (codditt varchar(12));
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_nomdest text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_nomdest2 text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_inddest text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_telef text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_codfis text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_pariva text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_faxtlx text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_email text;
ALTER TABLE deststo ADD COLUMN IF NOT EXISTS dd_codfisest text;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_indir text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codfis text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_pariva text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_telef text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_faxtlx text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_rifriba text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_note text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_note2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_email text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_website text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_webuid text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_webpwd text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cognome text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_nome text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_siglaric text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cell text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codfisest text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_estpariva text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_iban text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cin text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prefiban text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_swift text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_dtmandrid timestamp;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_inddest text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_telef text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_codfis text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_pariva text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_faxtlx text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_email text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest2 text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_note text;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_codfisest text;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr2 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_indir text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codfis text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_pariva text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_telef text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_faxtlx text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_contatt text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_note text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_note2 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_email text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_website text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_webuid text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_webpwd text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_cell text;

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_telef text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_fax text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_cell text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_indir text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_mansioni text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_fbuser text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_twitteruser text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_skypeuser text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_telefint text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_telefpers text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_faxpers text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_emailpers text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_cellpers text;

CREATE TABLE IF NOT EXISTS contatti (codditt varchar(12), co_progr integer, PRIMARY KEY (codditt, co_progr));
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_descont text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_progr integer;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_descont2 text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_indir text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_fbuser text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_twitteruser text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_skypeuser text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_telefpers text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_faxpers text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_emailpers text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_cellpers text;

CREATE TABLE IF NOT EXISTS repratresi (codditt varchar(12));
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_cognome text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_nome text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_ragsoc text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_indir text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_cap text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_citta text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_prov text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_codfis text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_pariva text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_telef text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_fax text;
ALTER TABLE repratresi ADD COLUMN IF NOT EXISTS pr_email text;

CREATE TABLE IF NOT EXISTS anacesp (codditt varchar(12));
ALTER TABLE anacesp ADD COLUMN IF NOT EXISTS ae_descr1 text;
ALTER TABLE anacesp ADD COLUMN IF NOT EXISTS ae_codcesp integer;
ALTER TABLE anacesp ADD COLUMN IF NOT EXISTS ae_descr2 text;
ALTER TABLE anacesp ADD COLUMN IF NOT EXISTS ae_descr3 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_note text;

CREATE TABLE IF NOT EXISTS artroot (codditt varchar(12));
ALTER TABLE artroot ADD COLUMN IF NOT EXISTS arr_descr text;
ALTER TABLE artroot ADD COLUMN IF NOT EXISTS arr_codroot varchar(50);

CREATE TABLE IF NOT EXISTS artval (codditt varchar(12));
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_descr text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_codart varchar(50);
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_note text;

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme integer;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr2 text;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_note text;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_notetecn text;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_notegest text;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_notecomm text;

CREATE TABLE IF NOT EXISTS subcomm (codditt varchar(12));
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_descr text;
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_commeca integer;
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_subcommeca integer;
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_note text;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage integer;

CREATE TABLE IF NOT EXISTS tabcope (codditt varchar(12));
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_descope text;
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_codcope integer;

CREATE TABLE IF NOT EXISTS tabcont (codditt varchar(12));
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_codcont integer;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont2 text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_telef text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_fax text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_email text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_indir text;
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_cell text;

CREATE TABLE IF NOT EXISTS tabappr (codditt varchar(12), tb_codappr numeric(18,6), PRIMARY KEY (codditt, tb_codappr));
ALTER TABLE tabappr ADD COLUMN IF NOT EXISTS tb_desappr text;
ALTER TABLE tabappr ADD COLUMN IF NOT EXISTS tb_codappr integer;
ALTER TABLE tabappr ADD COLUMN IF NOT EXISTS tb_appremail text;

CREATE TABLE IF NOT EXISTS tabvett (codditt varchar(12));
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvett text;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_codvett integer;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_desvet2 text;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_ntelef text;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_nfax text;
ALTER TABLE tabvett ADD COLUMN IF NOT EXISTS tb_vettemail text;

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_descr text;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codart varchar(50);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_note text;

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_note text;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_riferim text;

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_descr text;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_note text;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_note text;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_riferim text;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_aspetto text;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_descr text;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_desint text;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_note text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_note text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_riferim text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_aspetto text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_andescr1 text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_andescr2 text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anindir text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ancodfis text;

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_descr text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_desint text;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_note text;

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_note text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_riferim text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_aspetto text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_andescr1 text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_andescr2 text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_anindir text;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_ancodfis text;

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_descr text;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_desint text;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_note text;

CREATE TABLE IF NOT EXISTS testrda (codditt varchar(12));
ALTER TABLE testrda ADD COLUMN IF NOT EXISTS td_note text;
ALTER TABLE testrda ADD COLUMN IF NOT EXISTS td_riferim text;

CREATE TABLE IF NOT EXISTS testrdo (codditt varchar(12));
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_note text;
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_riferim text;
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_valuta integer;
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_cambio numeric(18,6);
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_rdotipork varchar(1);
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_rdoanno integer;
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_rdoserie varchar(3);
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS to_rdonum integer;

CREATE TABLE IF NOT EXISTS movrdo (codditt varchar(12));
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_note text;

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_descr text;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_descr text;

CREATE TABLE IF NOT EXISTS pnnote (codditt varchar(12));
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_1 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_2 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_3 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_4 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_5 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_6 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_7 text;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_note_8 text;

CREATE TABLE IF NOT EXISTS tabnote (codditt varchar(12));
ALTER TABLE tabnote ADD COLUMN IF NOT EXISTS tb_desnote text;
ALTER TABLE tabnote ADD COLUMN IF NOT EXISTS tb_testonot text;

CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_note text;

CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_note text;

CREATE TABLE IF NOT EXISTS lavmano (codditt varchar(12));
ALTER TABLE lavmano ADD COLUMN IF NOT EXISTS lcm_note text;

CREATE TABLE IF NOT EXISTS movdis (codditt varchar(12), md_coddb varchar(255), md_riga numeric(18,6), PRIMARY KEY (codditt, md_coddb, md_riga));
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_note text;

CREATE TABLE IF NOT EXISTS cicli (codditt varchar(12));
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_note text;

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_note text;

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_note text;

CREATE TABLE IF NOT EXISTS curighe (codditt varchar(12));
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_acodfisforn text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bcognome text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bnome text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bdenom text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bemail text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_btel text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bcodfisappr text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bcognrappr text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bnomerappr text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bcodfisentedich text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_bcodfisinter text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcodfis text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dnome text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dindir text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dtelef text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_demail text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dsede text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcodfisdip text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcognomedip text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dnomedip text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcitnasc text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dpronasc text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcodfisrapp text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcodfisest text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dcitest text;
ALTER TABLE curighe ADD COLUMN IF NOT EXISTS cu_dindirest text;

CREATE TABLE IF NOT EXISTS sptestate (codditt varchar(12));
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_email text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_tel text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_fax text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_cognome text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_nome text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_comune text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_ragsoc text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_codfisappr text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_cognrappr text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_nomerappr text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_ragsocrappr text;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_codfisccaf text;

CREATE TABLE IF NOT EXISTS supostt (codditt varchar(12));
ALTER TABLE supostt ADD COLUMN IF NOT EXISTS spt_testo text;

CREATE TABLE IF NOT EXISTS supostd (spd_idfile varchar(255));
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_path text;

CREATE TABLE IF NOT EXISTS tabsuli (codditt varchar(12));
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_dessuli text;
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_codsuli integer;

CREATE TABLE IF NOT EXISTS supostco (spc_opnome varchar(255));
ALTER TABLE supostco ADD COLUMN IF NOT EXISTS spc_testo text;

CREATE TABLE IF NOT EXISTS emails (codditt varchar(12));
CREATE TABLE IF NOT EXISTS emailall (codditt varchar(12));
CREATE TABLE IF NOT EXISTS emaildes (codditt varchar(12));
CREATE TABLE IF NOT EXISTS emaildir (codditt varchar(12));
CREATE TABLE IF NOT EXISTS emaildac (codditt varchar(12));
CREATE TABLE IF NOT EXISTS emailconf (codditt varchar(12));
