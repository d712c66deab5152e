-- Part 019 (CLDCSGCHI): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS acclead (codditt varchar(12), opcr_opnome varchar(50), opcr_codlead integer, PRIMARY KEY (codditt, opcr_opnome, opcr_codlead));
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_codlead integer;
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmmod varchar(1);

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codart varchar(255);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_coddest integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codlead integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_conto integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_matric varchar(255);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_tipork varchar(255);

CREATE TABLE IF NOT EXISTS anagca (codditt varchar(12));
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_conto integer;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_blocco varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codese integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpag integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codtpbf integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_contfatt numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_clascon integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_contros numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_tipokit varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);

CREATE TABLE IF NOT EXISTS artmaga (codditt varchar(12));
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_codart varchar(255);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_codmaga numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ubicaz numeric(18,6);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;

CREATE TABLE IF NOT EXISTS artval (codditt varchar(12));
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_codart varchar(255);
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_codvalu numeric(18,6);
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_descr text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_desint text;
ALTER TABLE artval ADD COLUMN IF NOT EXISTS ax_note text;

CREATE TABLE IF NOT EXISTS attconsc (codditt varchar(12));
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codart varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codattc integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codattp integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codcena numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codcfam numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codchia numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codcrac numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codlavo numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codlead numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codtaco numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_codtchi numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_commeca numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_contoca numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_dataesec timestamp;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_descr1 varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_idprepag numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_libint1 numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_libstr1 numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_luogo numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_mmanno integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_mmnumdoc integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_mmserie varchar(3);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_mmtipork varchar(1);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_note varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_oggetto varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_opinc integer;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_opnome numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_oraesec numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_persona numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_prezzo numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_prezzofa numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_quant numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_quantfa numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_salcon varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_tipoadde varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_tiporiga varchar(255);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_ultagg timestamp;
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_unmis numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_unmisfa numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_valore numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_valorefa numeric(18,6);
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS acd_codattc numeric(18,6);

CREATE TABLE IF NOT EXISTS attconscd (codditt varchar(12));
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_codart varchar(255);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_codattc numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_codattp numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_codcfam numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_codlavo numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_contoca integer;
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_paprogr numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_prezzo numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_prezzofa numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_quant numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_quantfa numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_riga numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_rigap numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_tipoadde varchar(255);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_tiporiga varchar(255);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_valore numeric(18,6);
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS acd_valorefa numeric(18,6);

CREATE TABLE IF NOT EXISTS attprevc (codditt varchar(12));
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codattp integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codcena numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codcfam varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codchia integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codcrac numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codlavo numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codlead numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codtaco numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_codtchi numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_commeca numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_conferm varchar(1);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_confermato varchar(1);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_contoca numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_dataprev timestamp;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_flevas varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_idprepag numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_libint1 numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_libstr1 numeric(18,6);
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
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opnome varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_oraprev numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_persona numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_prezzo numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_prezzofa numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_quant numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_quantfa numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_seqgiro numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_tipoadde varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_tiporiga varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_ultagg timestamp;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_unmis varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_unmisfa varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_valore numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_valorefa numeric(18,6);

CREATE TABLE IF NOT EXISTS attprevcd (codditt varchar(12));
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_codart varchar(255);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_codattp numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_codcfam varchar(255);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_codlavo numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_contoca numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_prezzo numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_prezzofa numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_quant numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_quantfa numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_riga numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_tipoadde varchar(255);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_tiporiga varchar(255);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_valore numeric(18,6);
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS apd_valorefa numeric(18,6);

CREATE TABLE IF NOT EXISTS calend (codditt varchar(12));
ALTER TABLE calend ADD COLUMN IF NOT EXISTS ca_anno numeric(18,6);
ALTER TABLE calend ADD COLUMN IF NOT EXISTS ca_codcal numeric(18,6);

CREATE TABLE IF NOT EXISTS calop (codditt varchar(12));
ALTER TABLE calop ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE calop ADD COLUMN IF NOT EXISTS tb_codcal numeric(18,6);

CREATE TABLE IF NOT EXISTS clitipb (codditt varchar(12));
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_codpaga integer;
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_codtpbf numeric(18,6);
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_conto integer;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_agente numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_agente2 numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_vett integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_vett2 numeric(18,6);

CREATE TABLE IF NOT EXISTS lavmano (codditt varchar(12));
ALTER TABLE lavmano ADD COLUMN IF NOT EXISTS lcm_codattc numeric(18,6);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_citta varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_email varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_indir varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_telef varchar(50);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_zona numeric(18,6);

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12), mo_tipork varchar(50), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_vers integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codattp varchar(255);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_vers integer;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS nnchiam (codditt varchar(12));
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_apcomm varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_arrmat varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_assegnato varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codart varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codcena numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codcfam varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codchia integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_coddest numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codlead integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codmsos numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codperv numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codprob integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codtchi integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_commeca numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_conto numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_contofat numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_contofatf numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datchia timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datchiu timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datscad timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_idprepag numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_libint1 numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_libstr1 numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_matric1 varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_note varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_numcontr numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_numcontrp numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_oggetto numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opinc integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opnome varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opresp integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opricc integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orachia numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orachiu numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orascad numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_persona numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_prior numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_quant numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_respcl integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_restmat varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_rma varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_status varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_ultagg timestamp;

CREATE TABLE IF NOT EXISTS nnchimat (codditt varchar(12));
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codart varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codchia numeric(18,6);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_matric varchar(255);

CREATE TABLE IF NOT EXISTS nncontras (codditt varchar(12));
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_assbloc numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_clifor varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codnntc numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codtipa numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_conto integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_datascan timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_datdisd timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_note varchar(255);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_numcontr integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_status varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_tipocon varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrcont (codditt varchar(12));
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_codart varchar(255);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_dataril timestamp;
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrdate (codditt varchar(12));
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_codchia numeric(18,6);
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_codtchi numeric(18,6);
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_dteseg timestamp;
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_coddest integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_conto integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_datman1 timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtrilascio timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_incarass integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matrprod varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_opnome varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_ultagg timestamp;

CREATE TABLE IF NOT EXISTS nnmodrich (codditt varchar(12));
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codart varchar(255);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codartp varchar(255);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codrich numeric(18,6);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codtaco numeric(18,6);

CREATE TABLE IF NOT EXISTS nnmovctra (codditt varchar(12));
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codart varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_datdisd timestamp;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_datiniz timestamp;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_matric varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_rinnid integer;

CREATE TABLE IF NOT EXISTS nnprepag (codditt varchar(12));
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_assbloc numeric(18,6);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_chiuso varchar(1);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_conto numeric(18,6);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_datascan timestamp;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_datastip timestamp;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_fattantic varchar(255);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_numprep integer;
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_qtaore numeric(18,6);
ALTER TABLE nnprepag ADD COLUMN IF NOT EXISTS nnp_valtick numeric(18,6);

CREATE TABLE IF NOT EXISTS nnricambi (codditt varchar(12));
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_causale integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codattc numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codcena numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codcfam varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codchia numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codiva integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codmaga integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codrica numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_commeca numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_contoca numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_controp integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_contropco numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_genimp varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmanno numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmnumdoc integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmriga numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmserie varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_mmtipork varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_moanno numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_monumord integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_moriga numeric(18,6);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_moserie varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_motipork varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_scamat varchar(1);

CREATE TABLE IF NOT EXISTS nnrinnovi (codditt varchar(12));
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_datadec timestamp;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_datascad timestamp;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_dtfcultf timestamp;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_rinnid integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_statusp varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcage integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcont integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcope numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_codcena numeric(18,6);
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_conto integer;
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_escomp numeric(18,6);

CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_acdriga numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codattc numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_progr numeric(18,6);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codforn numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum integer, PRIMARY KEY (tb_codcaum));
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_causec integer;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_descaum text;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_tcaumag integer;

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabcont (codditt varchar(12), tb_codcont integer, PRIMARY KEY (codditt, tb_codcont));
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont varchar(255);
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont2 varchar(255);

CREATE TABLE IF NOT EXISTS tabcope (codditt varchar(12), tb_codcope numeric(18,6), PRIMARY KEY (codditt, tb_codcope));
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_ocodlavo integer;
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_opcodcale integer;

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_descove text;

CREATE TABLE IF NOT EXISTS tabesco (codditt varchar(12), tb_codesco integer, PRIMARY KEY (codditt, tb_codesco));

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12), tb_codlavo numeric(18,6), PRIMARY KEY (codditt, tb_codlavo));
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo text;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS tabmsos (codditt varchar(12), tb_codmsos numeric(18,6), PRIMARY KEY (codditt, tb_codmsos));
ALTER TABLE tabmsos ADD COLUMN IF NOT EXISTS tb_desmsos text;

CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_codtsla numeric(18,6);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_desnntc varchar(255);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_nntcnote numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpeca (tb_codpeca integer, PRIMARY KEY (tb_codpeca));

CREATE TABLE IF NOT EXISTS tabpecs (codditt varchar(12), tb_codpecs numeric(18,6), PRIMARY KEY (codditt, tb_codpecs));
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_codtacoscr numeric(18,6);
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_constaddfic numeric(18,6);
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_oggettoscr numeric(18,6);

CREATE TABLE IF NOT EXISTS tabperv (codditt varchar(12), tb_codperv numeric(18,6), PRIMARY KEY (codditt, tb_codperv));
ALTER TABLE tabperv ADD COLUMN IF NOT EXISTS tb_desperv text;

CREATE TABLE IF NOT EXISTS tabpeve (tb_codpeve numeric(18,6), PRIMARY KEY (tb_codpeve));
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_conclpriv integer;

CREATE TABLE IF NOT EXISTS tabprob (codditt varchar(12), tb_codprob numeric(18,6), PRIMARY KEY (codditt, tb_codprob));
ALTER TABLE tabprob ADD COLUMN IF NOT EXISTS tb_desprob text;

CREATE TABLE IF NOT EXISTS tabstag (codditt varchar(12), tb_codstag integer, PRIMARY KEY (codditt, tb_codstag));

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_destaco text;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_prevcons varchar(1);

CREATE TABLE IF NOT EXISTS tabtchi (codditt varchar(12), tb_codtchi numeric(18,6), PRIMARY KEY (codditt, tb_codtchi));
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_aggman1 varchar(1);
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_aggman2 varchar(1);
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_codartri varchar(255);
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_destchi text;
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_tipoadderi varchar(255);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tcaumag integer;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS tabtsla (codditt varchar(12), tb_codtsla numeric(18,6), PRIMARY KEY (codditt, tb_codtsla));
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_destsla varchar(255);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_ngioorealt numeric(18,6);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_ngioorebas numeric(18,6);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_ngiooremed numeric(18,6);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codchia numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_abband varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_annull varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_chiuso varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codattp numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codchia numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_flevas varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_validgg numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;

