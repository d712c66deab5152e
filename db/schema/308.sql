-- Part 308 (CLDCRLEAD, the data class of the CRM leads of 083) and what CLECRLEAD calls on the
-- common entity (267_SytaVan/src/CLELBMENU.AttivitaContatti.vb): the tables and columns their SQL reads and
-- writes. Shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_pariva varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codfis varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_stato varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_zona numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_categ numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_agente numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_agente2 numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcana numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcptr numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codpartn numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codperv numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codling numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_listino numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_clascon numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codstco integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_capogruppo integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codcamp integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_privacy varchar(1);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_usaem varchar(1);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_siglaric varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_latitud numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_longitud numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_servdtua timestamp;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_clirdtua timestamp;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_ultagg timestamp;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_opnome varchar(50);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_tipork varchar(1);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coddest integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_contatto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcage integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codruaz varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcont integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codstco integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_stato varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_dtiniz timestamp;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_dtfine timestamp;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_datnasc timestamp;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_sesso varchar(1);

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_tipork varchar(1);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codlead integer;
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_opnome varchar(50);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_ultagg timestamp;

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(1);

CREATE TABLE IF NOT EXISTS acclead (codditt varchar(12), opcr_opnome varchar(50), opcr_codlead integer, PRIMARY KEY (codditt, opcr_opnome, opcr_codlead));
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmmod varchar(1);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codlead integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_organig integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codtaco integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_oggetto varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_dataprev timestamp;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_status varchar(1);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(50);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(50);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_ultagg timestamp;

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codlead integer;

-- The commercial statuses: tb_usatoper C for customers only; tb_codtaco the activity made on
-- entering the status (none when 0).
CREATE TABLE IF NOT EXISTS tabstco (codditt varchar(12), tb_codstco integer, PRIMARY KEY (codditt, tb_codstco));
ALTER TABLE tabstco ADD COLUMN IF NOT EXISTS tb_desstco text;
ALTER TABLE tabstco ADD COLUMN IF NOT EXISTS tb_usatoper varchar(1);
ALTER TABLE tabstco ADD COLUMN IF NOT EXISTS tb_codtaco integer;

-- The persons behind the contacts of the organization chart (organig.og_contatto).
CREATE TABLE IF NOT EXISTS contatti (codditt varchar(12), co_progr integer, PRIMARY KEY (codditt, co_progr));
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_descont text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_descont2 text;
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_titolo varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_indir varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_cap varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_citta varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_prov varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_stato varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_telef varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_fax varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_email varchar(255);
ALTER TABLE contatti ADD COLUMN IF NOT EXISTS co_cell varchar(255);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest text;
CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(1);
CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_desstat text;
CREATE TABLE IF NOT EXISTS tabruaz (tb_codruaz varchar(50), PRIMARY KEY (tb_codruaz));
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_desruaz text;
CREATE TABLE IF NOT EXISTS tabcont (codditt varchar(12), tb_codcont integer, PRIMARY KEY (codditt, tb_codcont));
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont varchar(255);
CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_destaco varchar(255);
CREATE TABLE IF NOT EXISTS tabzone (codditt varchar(12), tb_codzone numeric(18,6), PRIMARY KEY (codditt, tb_codzone));
ALTER TABLE tabzone ADD COLUMN IF NOT EXISTS tb_deszone text;
CREATE TABLE IF NOT EXISTS tabcate (codditt varchar(12), tb_codcate numeric(18,6), PRIMARY KEY (codditt, tb_codcate));
ALTER TABLE tabcate ADD COLUMN IF NOT EXISTS tb_descate text;
CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_descage text;
CREATE TABLE IF NOT EXISTS tabcana (codditt varchar(12), tb_codcana numeric(18,6), PRIMARY KEY (codditt, tb_codcana));
ALTER TABLE tabcana ADD COLUMN IF NOT EXISTS tb_descana text;
CREATE TABLE IF NOT EXISTS tabcptr (codditt varchar(12), tb_codcptr numeric(18,6), PRIMARY KEY (codditt, tb_codcptr));
ALTER TABLE tabcptr ADD COLUMN IF NOT EXISTS tb_descptr text;
CREATE TABLE IF NOT EXISTS tabperv (codditt varchar(12), tb_codperv numeric(18,6), PRIMARY KEY (codditt, tb_codperv));
ALTER TABLE tabperv ADD COLUMN IF NOT EXISTS tb_desperv text;
CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_desling text;
CREATE TABLE IF NOT EXISTS tablist (codditt varchar(12), tb_codlist numeric(18,6), PRIMARY KEY (codditt, tb_codlist));
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_deslist text;
CREATE TABLE IF NOT EXISTS tabcscl (codditt varchar(12), tb_codcscl numeric(18,6), PRIMARY KEY (codditt, tb_codcscl));
ALTER TABLE tabcscl ADD COLUMN IF NOT EXISTS tb_descscl text;
CREATE TABLE IF NOT EXISTS tabcamp (codditt varchar(12), tb_codcamp numeric(18,6), PRIMARY KEY (codditt, tb_codcamp));
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_descamp varchar(255);

-- Text columns that an earlier file typed numeric: the extended data's combos (A, B ...) and
-- operator, the bank names of the lead.
DO $$
DECLARE tc text[];
BEGIN
  FOREACH tc SLICE 1 IN ARRAY ARRAY[['anaext', 'ax_combo1'], ['anaext', 'ax_combo2'], ['anaext', 'ax_combo3'], ['anaext', 'ax_opnome'],
                                    ['leads', 'le_banc1'], ['leads', 'le_banc2']] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = tc[1] AND column_name = tc[2] AND data_type = 'numeric') THEN
      EXECUTE format('ALTER TABLE %I ALTER COLUMN %I TYPE varchar(255) USING %I::text', tc[1], tc[2], tc[2]);
    END IF;
  END LOOP;
END $$;

-- The placeholder lead -1 of the demo company, that the contacts detached from every lead point
-- to (CLECRLEAD.SalvaOrganig) and that can never be deleted.
INSERT INTO leads (codditt, le_codlead, le_descr1)
  SELECT 'DEMO', -1, 'Lead fittizio' WHERE NOT EXISTS (SELECT 1 FROM leads WHERE codditt = 'DEMO' AND le_codlead = -1);
