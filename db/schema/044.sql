-- 044 CLE__SEND (sending documents by e-mail and fax): the organisation-chart contacts it reads
-- (CLD__BASE.Organigramma.cs) and the default e-mail of each print type and document type.
CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coddest integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codruaz varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(20);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_fax varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_usaem varchar(1);
CREATE TABLE IF NOT EXISTS emaildef (codditt varchar(12), em_tipostampa varchar(1), em_tipork varchar(1), em_serie varchar(3), PRIMARY KEY (codditt, em_tipostampa, em_tipork, em_serie));
ALTER TABLE emaildef ADD COLUMN IF NOT EXISTS em_codruaz varchar(50);
ALTER TABLE emaildef ADD COLUMN IF NOT EXISTS em_oggetto varchar(255);
ALTER TABLE emaildef ADD COLUMN IF NOT EXISTS em_testo text;
