-- Part 393 (CLE__ABIC, for 117 FRM__SABI): the bank branches (abicab) by Abi, Cab and town, and
-- the banks (tababi, made by 165).
CREATE TABLE IF NOT EXISTS abicab (abcabi numeric(18,6));
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abcabi numeric(18,6);
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abccab numeric(18,6);
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abccomune varchar(50);
CREATE TABLE IF NOT EXISTS tababi (tb_codabi integer PRIMARY KEY, tb_desabi varchar(50));
