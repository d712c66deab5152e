-- 441 CLERESTOR (purchase history, FRMRESTOR 121): the shop and the cash point of a sale document,
-- which the history shows and filters on (as testmagc holds them, 172/374).
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codstab integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codrepc varchar(255);
