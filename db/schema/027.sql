-- Part 027 (CLDMGGBAR): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codroot varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS replace_unmis varchar(255);

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datagg timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datins timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_fase integer;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_oragg numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_orins numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tagl varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tipo varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS replace_unmis varchar(255);

