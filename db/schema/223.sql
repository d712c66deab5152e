-- Part 223 (CLECGLIQI, the VAT settlement) with its screen 220 (FRMCGLIQI) and the members of
-- 015 CLDCGLIQI written for them (CLDCGLIQI.MovimentiIva.vb): the columns they read that no other file
-- gives.

ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_nocalcint varchar(1);

-- The settlement of a period and activity (tablipe): refunds, credits to offset and special credits.
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS tb_rimbann numeric(18,6);
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS tb_credaimp numeric(18,6);
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS tb_descredaimp varchar(255);
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS tb_creimpsp numeric(18,6);

-- The accounts settings (tabpecg) of the settlement: what the print does and the accounts of its postings.
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqstregriep varchar(1);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqstivadiff varchar(1);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqgenrgventil varchar(1);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqaggprorata varchar(1);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqgenrgerario varchar(1);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcontcosprata integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcontrcosprata integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcauerario integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcauerariosem integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqconterario integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcontrerario integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcontinter integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_liqcontrinter integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contivasplit integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrivasplit integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_cauvent integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_cauventse integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrcordav integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_concordav integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrivacor integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_conivacor integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrcorv integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_concorv integer;
