-- Part 059 (FRM__CEDI, FRM__IMPD): their SQL is CLD__CEDI's (002.sql holds its tables).
-- The toolbar zoom of FRM__CEDI (and of 220's FRMCGLIQI) asks the zoom "ZOOMFXDI", the companies:
-- NTSZOOM lists the table named after "ZOOM" (fxdi) and gives back its first column other than
-- codditt, so the companies of tabanaz are listed under that name, the code as "ditta".
CREATE OR REPLACE VIEW fxdi AS
SELECT codditt AS ditta, tb_azrags1, tb_azcitta FROM tabanaz;
-- The tables FRM__IMPD's list offers that no other part declares: "Classi provvigioni clienti" (tabcpcl), "Budget CA"
-- (budget) and tabclca, imported with "Piano dei conti di CA" (038 CLE__CEDI), which the import reads, writes and empties
-- by company (CLD__CEDI).
CREATE TABLE IF NOT EXISTS tabcpcl (codditt varchar(12));
CREATE TABLE IF NOT EXISTS tabclca (codditt varchar(12));
CREATE TABLE IF NOT EXISTS budget (codditt varchar(12));
