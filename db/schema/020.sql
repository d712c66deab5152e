-- Part 020 (CLDCSGSCO): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagca (codditt varchar(12));
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_conto integer;
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_descr1 text;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cap varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citta varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codfis varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_contatt numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_email varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_faxtlx varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_indir varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_pariva varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prov varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_stato varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_telef varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_usaem varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_website varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codalt varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controp integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_flmod varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gif1 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gif2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_note text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_numecr integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sostit varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_capdest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_inddest varchar(255);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_locdest varchar(255);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_prodest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_stato varchar(50);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_telef numeric(18,6);

CREATE TABLE IF NOT EXISTS nncontras (codditt varchar(12));
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_cartcanas varchar(255);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_clifor varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codcena integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_coddest numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codiva integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codnntc numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_commeca numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_conto integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_contocontr integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_controp numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_datadec1 timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_datastip timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_newcontr numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_numcontr integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_opabit numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_status varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_tipocon varchar(255);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_ultagg timestamp;

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_conto integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmovctra (codditt varchar(12));
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_canone numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_canonean numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_canonef numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_canonefat numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_cartcanas varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codart varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codiva numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_contocontr integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_controp numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_datdisd timestamp;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_datiniz timestamp;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_descanf varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_fatturato varchar(1);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_matric varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_note varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_opnome varchar(50);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_provv varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_provv2 varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont1_1 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont1_2 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont1_3 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont1_4 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont2_1 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont2_2 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont2_3 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_przcont2_4 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_quant numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_riga integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_rigapadre numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_rinnid integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_tiporiga varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_ultagg timestamp;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_vprovv numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_vprovv2 numeric(18,6);

CREATE TABLE IF NOT EXISTS nnrinnovi (codditt varchar(12));
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_canonefat numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_codcage integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_codcage2 integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_codpaga integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_fatturato varchar(1);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_pathfile varchar(255);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_rinnid integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_statusp varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codforn numeric(18,6);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_concova integer;
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_descove text;

CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_cartcanas varchar(255);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_desnntc varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;

CREATE TABLE IF NOT EXISTS tabpecs (codditt varchar(12), tb_codpecs numeric(18,6), PRIMARY KEY (codditt, tb_codpecs));
ALTER TABLE tabpecs ADD COLUMN IF NOT EXISTS tb_gestprzucan varchar(1);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numcontr numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_rinnid numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

