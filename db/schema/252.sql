-- 252 FRMTFSTTE / 221 CLETFSTTE: columns read by CLDTFSTTE.ScadenAggDtprevincpag on scadenec
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_fldatprbl varchar(1);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_codbanc integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_fldatprbl varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codbanc integer;
