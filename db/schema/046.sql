-- Part 046 (CLE__VLOG on CLD__VLOG, part 287): the activity log viewer reads actlog (006) as
-- CLD__BASE.ScriviActLog writes it, and lists the logged objects with a description in actlogst.

CREATE TABLE IF NOT EXISTS actlogst (als_nomprog varchar(50) NOT NULL, als_nomogglog varchar(50) NOT NULL, PRIMARY KEY (als_nomprog, als_nomogglog));
ALTER TABLE actlogst ADD COLUMN IF NOT EXISTS als_desogglog varchar(255);
