-- Part 108 (CLEVEASPE on CLDVEASPE, part 283): the table of the goods' appearance codes.

CREATE TABLE IF NOT EXISTS tabaspe (codditt varchar(12) NOT NULL, tb_codaspe smallint NOT NULL, PRIMARY KEY (codditt, tb_codaspe));
ALTER TABLE tabaspe ADD COLUMN IF NOT EXISTS tb_desaspe varchar(40);
