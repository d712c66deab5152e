-- Part 215 (CLECSFACA, the invoicing of service contracts) with its data class 018 (CLDCSFACA):
-- the columns their SQL and rows read that the other parts' files don't give. Types from the code.

-- Contracts (nncontras), their renewals (nnrinnovi) and lines (nnmovctra).
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_codpaga integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_durata varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_fatratei varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_vprovv numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_vprovv2 numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_cup varchar(15);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_cig varchar(10);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_riferimpa varchar(255);

ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_tpdetcan varchar(1);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_annocorr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_percorr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_periodfc varchar(1);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_canoneac numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_canonean numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_descanf varchar(255);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_provv numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_provv2 numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_vprovv numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_vprovv2 numeric(18,6);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_ultagg timestamp;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_opnome varchar(20);
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_note text;

ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_contsc1 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_contsc2 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_contsc3 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_contsc4 numeric(18,6);

-- The contract types: counters managed, the texts of the invoice lines.
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_gescontat varchar(1);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca1 varchar(255);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca2 varchar(255);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca3 varchar(255);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca1n text;
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca2n text;
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_testofaca3n text;

-- Serial numbers and their counter readings.
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtultfatt timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtpenultfatt timestamp;
CREATE TABLE IF NOT EXISTS nnmatrcont (codditt varchar(12));
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_causale varchar(1);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_conto integer;
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_datfip timestamp;
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_cont1 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_cont2 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_cont3 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_cont4 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_scat1 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_scat2 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_scat3 numeric(18,6);
ALTER TABLE nnmatrcont ADD COLUMN IF NOT EXISTS mc_scat4 numeric(18,6);

-- Document kinds (VAT-inclusive prices, division) and the settings of the divisions (code 1).
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tscorpo varchar(1);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_coddivi integer;
ALTER TABLE tabpeca ADD COLUMN IF NOT EXISTS tb_richdivi varchar(1);
ALTER TABLE tabpeca ADD COLUMN IF NOT EXISTS tb_richcli varchar(1);
