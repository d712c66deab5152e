-- Part 057 (CLEXXWMAI, outgoing mail) and its data class 275 (CLDXXWMAI): the tables and columns
-- that their SQL and the entity read and write. Shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS emails (em_id integer, codditt varchar(12), PRIMARY KEY (em_id));
ALTER TABLE emails ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_anno integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_cartella varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_charset varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codcamp integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codchia integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codcrac integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codoppo integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorrec timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorscad timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorsent timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_idmsgest varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_idmsgserver varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_indrisp varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_inoltrrepl varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_letta varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_mailserver varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_meeting varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_mitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numcontr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numord integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numrata integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_oggetto varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_opmitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_prior varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_qsprogr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_richric varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_serie varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_socodsolu integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsg text;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipo varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipork varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tptesto varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_vers integer;

CREATE TABLE IF NOT EXISTS emailall (codditt varchar(12));
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_cid varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_folder varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_id integer;
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_nomf varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_riga integer;
-- The message id and the attachment row are whole numbers (the row names the stored file).
ALTER TABLE emailall ALTER COLUMN ema_id TYPE integer;
ALTER TABLE emailall ALTER COLUMN ema_riga TYPE integer;
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_tipoall varchar(1);

CREATE TABLE IF NOT EXISTS emaildes (emd_id integer, emd_opdest varchar(255), emd_tipodes varchar(255), codditt varchar(12), PRIMARY KEY (emd_id, emd_opdest, emd_tipodes));
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_dest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_tipodest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_contodest integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_leaddest integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_ogprogr integer;

-- The mail accounts of the operators: receiving (em_nomeserv ...) and sending (em_nomeservu ...) server.
CREATE TABLE IF NOT EXISTS emailconf (em_email varchar(255), em_user varchar(255), PRIMARY KEY (em_email, em_user));
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_email varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_user varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_firmamail text;
ALTER TABLE emailconf ALTER COLUMN em_firmamail TYPE text;
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_nomeserv varchar(255);
ALTER TABLE emailconf ALTER COLUMN em_nomeserv TYPE varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_portaserv integer;
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_securec varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_exchuser varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_pwdmail varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_useimap varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_nomeservu varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_portaservu integer;
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_securecu varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_configu varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_exchuseru varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_pwdmailu varchar(255);

CREATE TABLE IF NOT EXISTS emaildac (codditt varchar(12), eda_mailserver varchar(255), eda_cartella varchar(255), eda_operat varchar(255));
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS eda_operat varchar(255);

CREATE TABLE IF NOT EXISTS emaildir (codditt varchar(12), ed_mailserver varchar(255), ed_cartella varchar(255));
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_tipo varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(255);
