-- Part 300 (CLDCGCORR, the data class of 080 CLECGCORR): the VAT account of a reason, given as
-- counterpart code or account (edCausale_Validated reads both).
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_ccontriva integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_contiva integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codpcon varchar(3);
