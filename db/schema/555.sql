-- 555 CLEORGNOR (dialog 246 FRMORSEOS): numbering (tabnuma), bill/invoice types and seasons it checks.
CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;
CREATE TABLE IF NOT EXISTS tabstag (codditt varchar(12), tb_codstag integer, PRIMARY KEY (codditt, tb_codstag));
ALTER TABLE tabstag ADD COLUMN IF NOT EXISTS tb_desstag varchar(255);
