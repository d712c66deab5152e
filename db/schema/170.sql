-- Part 170 (CLDXXSOCI): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12), opdi_opnome varchar(255), PRIMARY KEY (codditt, opdi_opnome));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_codcage integer;
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_opnome varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS conness (cn_pc varchar(50), cn_opnome varchar(255), PRIMARY KEY (cn_pc));
ALTER TABLE conness ADD COLUMN IF NOT EXISTS cn_opnome varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS emaildes (emd_id integer, emd_opdest varchar(255), emd_tipodes varchar(255), codditt varchar(12), PRIMARY KEY (emd_id, emd_opdest, emd_tipodes));

CREATE TABLE IF NOT EXISTS emails (em_id integer, codditt varchar(12), PRIMARY KEY (em_id));
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorsent timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_id integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_ogprogr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_opmitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsg text;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipo varchar(255);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;

CREATE TABLE IF NOT EXISTS operat (opnome varchar(20), em_opmitt varchar(255), PRIMARY KEY (opnome));
ALTER TABLE operat ADD COLUMN IF NOT EXISTS em_opmitt varchar(255);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE operat ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE operat ADD COLUMN IF NOT EXISTS og_email varchar(255);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS spc_opnome varchar(255);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS spt_opnome varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codruaz varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS ruoli (ru_codruol varchar(20), ru_gruppo integer, PRIMARY KEY (ru_codruol));

CREATE TABLE IF NOT EXISTS ssques (codditt varchar(12));
ALTER TABLE ssques ADD COLUMN IF NOT EXISTS qs_progr numeric(18,6);

CREATE TABLE IF NOT EXISTS sudefault (spt_coperat varchar(255), PRIMARY KEY (spt_coperat));

CREATE TABLE IF NOT EXISTS suliste (sul_codsuli integer, sul_relid integer, PRIMARY KEY (sul_codsuli, sul_relid));
ALTER TABLE suliste ADD COLUMN IF NOT EXISTS sul_relid integer;

CREATE TABLE IF NOT EXISTS supostal (spa_codsuli numeric(18,6));
ALTER TABLE supostal ADD COLUMN IF NOT EXISTS spa_postid numeric(18,6);

CREATE TABLE IF NOT EXISTS supostar (spar_postid numeric(18,6));
ALTER TABLE supostar ADD COLUMN IF NOT EXISTS spar_relid numeric(18,6);

CREATE TABLE IF NOT EXISTS supostc (spd_postid numeric(18,6));

CREATE TABLE IF NOT EXISTS supostco (spc_opnome varchar(255));
ALTER TABLE supostco ADD COLUMN IF NOT EXISTS spc_postid integer;
ALTER TABLE supostco ADD COLUMN IF NOT EXISTS spc_riga numeric(18,6);
ALTER TABLE supostco ADD COLUMN IF NOT EXISTS spc_riservato varchar(1) DEFAULT 'N';

CREATE TABLE IF NOT EXISTS supostd (spd_idfile varchar(255));
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_path varchar(255);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_postid numeric(18,6);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_riga numeric(18,6);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_tipo varchar(255);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_conto integer;
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_codart varchar(255);
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_vers integer;
ALTER TABLE supostd ADD COLUMN IF NOT EXISTS spd_int1 integer;

CREATE TABLE IF NOT EXISTS supostlk (spk_dtorlikeit timestamp);
ALTER TABLE supostlk ADD COLUMN IF NOT EXISTS spk_opnome varchar(255);
ALTER TABLE supostlk ADD COLUMN IF NOT EXISTS spk_postid numeric(18,6);
ALTER TABLE supostlk ADD COLUMN IF NOT EXISTS spk_riga numeric(18,6);
ALTER TABLE supostlk ADD COLUMN IF NOT EXISTS spk_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS supostn (sn_coperat varchar(255));
ALTER TABLE supostn ADD COLUMN IF NOT EXISTS sn_postid numeric(18,6);

CREATE TABLE IF NOT EXISTS supostt (codditt varchar(12));
ALTER TABLE supostt ADD COLUMN IF NOT EXISTS spc_postid integer;
ALTER TABLE supostt ADD COLUMN IF NOT EXISTS spt_opnome varchar(255);
ALTER TABLE supostt ADD COLUMN IF NOT EXISTS spt_postid integer;
ALTER TABLE supostt ADD COLUMN IF NOT EXISTS spt_ultagg timestamp;

CREATE TABLE IF NOT EXISTS surelaz (sur_relid integer, sur_attiva varchar(1), PRIMARY KEY (sur_relid));
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_opnome varchar(255);
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_opnome2 varchar(255);
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_relid integer;

CREATE TABLE IF NOT EXISTS surelaznoditta (codditt varchar(12));
ALTER TABLE surelaznoditta ADD COLUMN IF NOT EXISTS sur_relid numeric(18,6);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS tabruaz (tb_codruaz varchar(50), PRIMARY KEY (tb_codruaz));
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_desruaz text;

CREATE TABLE IF NOT EXISTS tabsuli (tb_codsuli integer, PRIMARY KEY (tb_codsuli));
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_coperat varchar(255);
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_dessuli text;
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_listapriv varchar(1);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipobf integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_coddest integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_commeca integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS ttsubqcrm (codditt varchar(12));
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_conto integer;
