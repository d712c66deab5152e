-- Part 181 (CLEPABOLL): what its calls on the common entity read beyond the other parts' tables
-- (CLDLBMENU.CondizioniCliente.vb: the payment terms by account and document type, the price list of an address).
-- Its documents' tables are in 323.sql (CLDPABOLL).

CREATE TABLE IF NOT EXISTS clitipb (codditt varchar(12));
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_conto numeric(18,6);
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_codtpbf numeric(18,6);
ALTER TABLE clitipb ADD COLUMN IF NOT EXISTS ctp_codpaga integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_listino integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_listino integer;
