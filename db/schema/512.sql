-- Part 512 (CLEVEFDIN, on CLDVEFDIN of 128): no tables of its own.
-- The description columns of the tables that CLDVEFDIN's header query joins (tabtpbf, tabcfam, tabcena,
-- tabbanc, tabciva, tabport, tabntra, tabmpor, tabrsta, tabstag) were also given to tabpaga (091.sql,
-- 128.sql, 130.sql); the query names them unqualified, so on tabpaga they make it ambiguous. tabpaga has
-- only its own (tb_despaga ...): they go.
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_destpbf;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_descfam;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_descena;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desbanc;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desciva;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desport;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desntra;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desmpor;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desrsta;
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desstag;
