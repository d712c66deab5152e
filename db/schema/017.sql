-- Part 017 (CLDCRSTAM): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS acclead (codditt varchar(12), opcr_opnome varchar(50), opcr_codlead integer, cap_opcrmincpr varchar(50), PRIMARY KEY (codditt, opcr_opnome, opcr_codlead));
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS cap_opcrmincpr varchar(50);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS op_opnomeinc varchar(50);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_codlead integer;
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_opnome varchar(50);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS td_opnomeinc varchar(50);

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codlead integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS xxx_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcrac integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codlead integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codoppo integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codtaco integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12), cap_codcrac integer, cap_opcrmincpr varchar(255), PRIMARY KEY (codditt, cap_codcrac, cap_opcrmincpr));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_codcrac integer;
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_agente numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_categ numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcana numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS og_descont varchar(50);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS og_descont2 varchar(50);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codlead integer;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codoppo integer;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codtopp numeric(18,6);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_oggetto varchar(50);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv1 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv3 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS sc_conto integer;

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), rp_idaz varchar(50), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idaz varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idtdoc varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idut varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv3 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS og_codcage integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS op_opinc integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS xxx_codcage numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcana (codditt varchar(12), tb_codcana numeric(18,6), PRIMARY KEY (codditt, tb_codcana));
ALTER TABLE tabcana ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcana ADD COLUMN IF NOT EXISTS tb_codcana numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcate (codditt varchar(12), tb_codcate numeric(18,6), PRIMARY KEY (codditt, tb_codcate));
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS tb_codcate numeric(18,6);

CREATE TABLE IF NOT EXISTS tabruaz (tb_codruaz varchar(50), PRIMARY KEY (tb_codruaz));
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS og_codcage integer;
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS og_codruaz varchar(255);
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_codruaz varchar(50);
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_desruaz text;
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS xxx_codruaz numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_codtaco integer;

CREATE TABLE IF NOT EXISTS tabtopp (codditt varchar(12), tb_codtopp numeric(18,6), PRIMARY KEY (codditt, tb_codtopp));
ALTER TABLE tabtopp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtopp ADD COLUMN IF NOT EXISTS tb_codtopp numeric(18,6);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;

CREATE TABLE IF NOT EXISTS ttsubqcrm (codditt varchar(12));
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_conto integer;
