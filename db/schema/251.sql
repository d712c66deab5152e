-- Part 251 (CLDCSGENC): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codart varchar(255);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_matric varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_blocco varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpag integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codtpbf integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_zona integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sotgru integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;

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
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_libint1 numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_oggetto varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opinc integer;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_opnome varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_oraprev numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_quant numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_quantfa numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_seqgiro numeric(18,6);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_tipoadde varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_tiporiga varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_ultagg timestamp;
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_unmis varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS ap_unmisfa varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS rl_incarass integer;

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

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_codzona integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_listino numeric(18,6);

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
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_datscad timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_idprepag numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_libint1 numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_matric1 varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_numcontr numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_oggetto numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opinc integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opnome varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opresp integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_opricc integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orachia numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orachiu numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_orascad numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_prior numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_quant numeric(18,6);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_respcl integer;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_restmat varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_rma varchar(1);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_status varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_ultagg timestamp;
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnchimat (codditt varchar(12));
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codart varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_codchia numeric(18,6);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_matric varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_opnome varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS cm_ultagg timestamp;
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnchimat ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nncontras (codditt varchar(12));
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_assbloc numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codnntc numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_datascan timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_dtinibl timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_numcontr integer;

CREATE TABLE IF NOT EXISTS nnmanprg (codditt varchar(12));
ALTER TABLE nnmanprg ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE nnmanprg ADD COLUMN IF NOT EXISTS mp_codsgme numeric(18,6);
ALTER TABLE nnmanprg ADD COLUMN IF NOT EXISTS mp_period varchar(255);
ALTER TABLE nnmanprg ADD COLUMN IF NOT EXISTS rl_codart varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrcont (codditt varchar(12));
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_codart varchar(255);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_dataril timestamp;
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrdate (codditt varchar(12));
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_codtchi numeric(18,6);
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_dteseg timestamp;
ALTER TABLE nnmatrdate ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codartp varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_coddest integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_conto integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_status varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_tipomatr varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrman (codditt varchar(12));
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS mp_codart varchar(255);
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS mp_conto numeric(18,6);
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS mp_matric varchar(255);
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS mp_period varchar(255);
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrman ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmodrich (codditt varchar(12));
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codart varchar(255);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codartp varchar(255);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codrich numeric(18,6);
ALTER TABLE nnmodrich ADD COLUMN IF NOT EXISTS nnm_codtaco numeric(18,6);

CREATE TABLE IF NOT EXISTS nnmovctra (codditt varchar(12));
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codart varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_matric varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_riga integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_rinnid integer;

CREATE TABLE IF NOT EXISTS nnricambi (codditt varchar(12));
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codattp integer;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codlead integer;

CREATE TABLE IF NOT EXISTS nnrinnovi (codditt varchar(12));
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_datascad timestamp;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_statusp varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcope numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum integer, PRIMARY KEY (tb_codcaum));
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_descaum text;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_tcaumag integer;

CREATE TABLE IF NOT EXISTS tabcope (codditt varchar(12), tb_codcope numeric(18,6), PRIMARY KEY (codditt, tb_codcope));
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_ocosora numeric(18,6);
ALTER TABLE tabcope ADD COLUMN IF NOT EXISTS tb_oprzora numeric(18,6);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_assnol varchar(255);

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_destaco text;

CREATE TABLE IF NOT EXISTS tabtchi (codditt varchar(12), tb_codtchi numeric(18,6), PRIMARY KEY (codditt, tb_codtchi));
ALTER TABLE tabtchi ADD COLUMN IF NOT EXISTS tb_tipoadderi varchar(255);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tcaumag integer;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS tabzone (codditt varchar(12), tb_codzone numeric(18,6), PRIMARY KEY (codditt, tb_codzone));
ALTER TABLE tabzone ADD COLUMN IF NOT EXISTS tb_deszone text;

CREATE TABLE IF NOT EXISTS ttattprevc (codditt varchar(12));
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codattp integer;
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codcena numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codcfam varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codchia integer;
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codcrac numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codlavo numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codlead numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codtaco numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_codtchi numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_commeca numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_conferm varchar(1);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_contoca numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_dataprev timestamp;
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_flevas varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_libint1 numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_oggetto numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_opinc integer;
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_oraprev numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_persona numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_quant numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_quantfa numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_seqgiro numeric(18,6);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_tipoadde varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_tiporiga varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_unmis varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS ap_unmisfa varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE ttattprevc ADD COLUMN IF NOT EXISTS rl_matric varchar(255);
