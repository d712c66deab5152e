-- Part 149 (FRMRECHIC, the cash closings, on 054 CLERECHIC / 374 CLDRECHIC, whose tables are in 374.sql):
-- what the new closing (CLERECHIC.GeneraDataTable, CLDRECHIC.PeriodoAperto.vb) reads besides. The means of payment
-- of a payment code for the cash register (tabpaga.tb_tipincecr: C cash, A cheques, V credit cards,
-- B debit cards, F financing, P meal vouchers, T card, Z other) and of a cash movement (mc_tipincecr);
-- a document's second payment taken in a foreign currency (tm_pagato2valu the currency, tm_pagato2v
-- the amount in it); whether a cash point is fictitious (tabrepc.tb_fittizio S/N, also in 206.sql).
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipincecr varchar(1);
CREATE TABLE IF NOT EXISTS movcassa (codditt varchar(12));
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_tipincecr varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato2valu integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato2v numeric(18,6);
CREATE TABLE IF NOT EXISTS tabrepc (codditt varchar(12) NOT NULL, tb_codrepc varchar(255) NOT NULL, PRIMARY KEY (codditt, tb_codrepc));
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_fittizio varchar(1);
