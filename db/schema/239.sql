-- Part 239 (CLDCSGSER): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS abicab (codditt varchar(12));
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(255), opcr_alopnome varchar(255), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_alopnome varchar(255);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_opnome varchar(255);

CREATE TABLE IF NOT EXISTS allole (codditt varchar(12), ao_progress integer, PRIMARY KEY (codditt, ao_progress));
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_codchia numeric(18,6);
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_tipo varchar(255);

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codlead integer;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;

CREATE TABLE IF NOT EXISTS attconsc (codditt varchar(12));
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codattc integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codattp integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codcena numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codchia numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codlead numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codtaco numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_commeca numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descodattp text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descodcena text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descodchia text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descodlead text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descodtaco text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descommeca text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_desopinc text;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_fatturato varchar(1);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_opinc integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_salcon varchar(255);

CREATE TABLE IF NOT EXISTS attprevc (codditt varchar(12));
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codattp integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codcena numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codchia integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codlead numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codtaco numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_color numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_commeca numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_confermato varchar(1);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_dataprev timestamp;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_descodcena text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_descodchia text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_descodlead text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_descodtaco text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_descommeca text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_desopinc text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_flevas varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_luogo varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_note text;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_oggetto varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc1 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc2 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc3 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc4 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc5 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc6 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc7 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc8 integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_oraprev numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_persona numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_seqgiro numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_unmis varchar(255);

CREATE TABLE IF NOT EXISTS attprevcd (codditt varchar(12));
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_codattp numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_quant numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_tiporiga varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS crmop (codditt varchar(12), cop_opnome varchar(255), PRIMARY KEY (codditt, cop_opnome));
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_opnome varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_agente numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_agente2 numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_cap varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_categ numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_clascon numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcana numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcptr numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codling numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codpartn numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codperv numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_contattato varchar(1);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desagente text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desagente2 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descateg text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desclascon text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descodana text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descodcptr text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descoddest text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descodling text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descodpartn text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descodperv text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desconto text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_deslistino text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desopinc text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_desstato text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_deszona text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_listino numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_nonint varchar(1);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_opinc numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_privacy varchar(1);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_prov varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_stato varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_status varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_zona numeric(18,6);

CREATE TABLE IF NOT EXISTS nnchiam (codditt varchar(12));
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_apcomm varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_arrmat varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_assegnato varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codart varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codcena numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codcfam varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codchia integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codlead integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codmsos numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codperv numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codprob integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codtchi integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_commeca numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_contofat numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_contofatf numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datchia timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datchiu timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datscad timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodart text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodcena text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodcfam text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodlead text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodmsos text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodperv text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodprob text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descodtchi text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descommeca text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descontofat text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_descontofatf text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_desopinc text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_desopresp text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_desrespcl text;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_idprepag numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_numcontr numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_oggetto numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opinc integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opnome varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opresp integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orachiu numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orascad numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_persona numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_prior numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_quant numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_respcl integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_restmat varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_rma varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_sel numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_status varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_ultagg timestamp;

CREATE TABLE IF NOT EXISTS nnchimat (codditt varchar(12));
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codart varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codchia numeric(18,6);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS cm_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS cm_matric varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_datman1 timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_datman2 timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_opnome varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_ultagg timestamp;

CREATE TABLE IF NOT EXISTS nnricambi (codditt varchar(12));
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codchia numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codrica numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_scamat varchar(1);

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codcamp numeric(18,6);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codoppo integer;

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcont integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcope numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codruaz varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_stato varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_tipork varchar(255);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_insolu varchar(255);

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;

CREATE TABLE IF NOT EXISTS tabcana (codditt varchar(12), tb_codcana numeric(18,6), PRIMARY KEY (codditt, tb_codcana));
ALTER TABLE tabcana ADD COLUMN IF NOT EXISTS tb_descana text;

CREATE TABLE IF NOT EXISTS tabcate (codditt varchar(12), tb_codcate numeric(18,6), PRIMARY KEY (codditt, tb_codcate));
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS tb_descate text;

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabcont (codditt varchar(12), tb_codcont integer, PRIMARY KEY (codditt, tb_codcont));

CREATE TABLE IF NOT EXISTS tabcope (codditt varchar(12), tb_codcope numeric(18,6), PRIMARY KEY (codditt, tb_codcope));
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_flcs varchar(1);

CREATE TABLE IF NOT EXISTS tabcptr (codditt varchar(12), tb_codcptr numeric(18,6), PRIMARY KEY (codditt, tb_codcptr));
ALTER TABLE tabcptr ADD COLUMN IF NOT EXISTS tb_descptr text;

CREATE TABLE IF NOT EXISTS tabcscl (codditt varchar(12), tb_codcscl numeric(18,6), PRIMARY KEY (codditt, tb_codcscl));
ALTER TABLE tabcscl ADD COLUMN IF NOT EXISTS tb_descscl text;

CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_desling text;

CREATE TABLE IF NOT EXISTS tablist (codditt varchar(12), tb_codlist numeric(18,6), PRIMARY KEY (codditt, tb_codlist));
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_deslist text;

CREATE TABLE IF NOT EXISTS tabmsos (codditt varchar(12), tb_codmsos numeric(18,6), PRIMARY KEY (codditt, tb_codmsos));
ALTER TABLE tabmsos ADD COLUMN IF NOT EXISTS tb_desmsos text;

CREATE TABLE IF NOT EXISTS tabperv (codditt varchar(12), tb_codperv numeric(18,6), PRIMARY KEY (codditt, tb_codperv));
ALTER TABLE tabperv ADD COLUMN IF NOT EXISTS tb_desperv text;

CREATE TABLE IF NOT EXISTS tabprob (codditt varchar(12), tb_codprob numeric(18,6), PRIMARY KEY (codditt, tb_codprob));
ALTER TABLE tabprob ADD COLUMN IF NOT EXISTS tb_desprob text;

CREATE TABLE IF NOT EXISTS tabruaz (tb_codruaz varchar(50), PRIMARY KEY (tb_codruaz));
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_desruaz text;

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_desstat text;

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_defe varchar(1);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_destaco text;

CREATE TABLE IF NOT EXISTS tabtchi (codditt varchar(12), tb_codtchi numeric(18,6), PRIMARY KEY (codditt, tb_codtchi));
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_aggman1 varchar(1);
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_aggman2 varchar(1);
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_destchi text;

CREATE TABLE IF NOT EXISTS tabzone (codditt varchar(12), tb_codzone numeric(18,6), PRIMARY KEY (codditt, tb_codzone));
ALTER TABLE tabzone ADD COLUMN IF NOT EXISTS tb_deszone text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codchia numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_abband varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_annull varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_chiuso varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codagen integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codagen2 integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codchia numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codoppo numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_confermato varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_flevas varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_flstam varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_opinc numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_pathfilefin varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_rilasciato varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codchia numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_flevas varchar(1);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
