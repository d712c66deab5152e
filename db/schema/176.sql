-- 176 FRMMGSCTR: the transport sheet of a document (schetrasp, one row per document, keyed by sct_tipork, sct_anno, sct_serie,
-- sct_numdoc): the carrier, the party that orders the transport, the loader and the owner of the goods, the places of loading and
-- unloading, the goods (kind, packages, weight) and who filled it in, where and when.
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_vettor integer;
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_committ varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_caricat varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_propriet varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_luogocar varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_luogosca varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_tipmerce varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_colli numeric(18,6);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_peso numeric(18,6);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_compilat varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_luogocomp varchar(255);
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS sct_datcomp timestamp;
