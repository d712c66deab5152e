-- Parts 517/518 (CLEMDSEND/CLDMDSEND): the automated warehouse's outbound queue (artico.ar_mgainvia and testmag.tm_mgastato are in other parts' files).
CREATE TABLE IF NOT EXISTS mgaexp (codditt varchar(12), mx_id integer, PRIMARY KEY (codditt, mx_id));
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_operaz varchar(2);
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_tipork varchar(1);
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_anno integer;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_serie varchar(3);
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_numdoc integer;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_riga integer;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_codart varchar(255);
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_quant numeric(18,6);
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_conto integer;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_datdoc timestamp;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_datins timestamp;
ALTER TABLE mgaexp ADD COLUMN IF NOT EXISTS mx_opnome varchar(255);
