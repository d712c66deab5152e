-- Part 232 (CLECSCAOP, the operators' availability and daily plan of the customer service) with its
-- screens 076 (FRMCSCAOP, FRMCSHLEA, FRMCSHLPG, FRMCSDAAT) on 145 CLDCSCAOP: the columns they use
-- that no other file gives. The work tables are kept per window by instid (GetTblInstId).

ALTER TABLE ttcaop ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE tthlea ADD COLUMN IF NOT EXISTS instid integer;

-- apd_codattp is the key of the activity rows (attprevcd); a copy of it on attprevc made the join of
-- CLDCSCAOP.RiempiTmpTable2 (attprevcd with attprevc, "apd_codattp = ...") ambiguous. No code reads it there.
ALTER TABLE attprevc DROP COLUMN IF EXISTS apd_codattp;

-- The job counts of the operators' calendar are whole numbers (shown after the hours as " :n").
ALTER TABLE ttcaop ALTER COLUMN tt_nimp01m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp01p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp02m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp02p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp03m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp03p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp04m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp04p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp05m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp05p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp06m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp06p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp07m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp07p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp08m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp08p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp09m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp09p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp10m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp10p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp11m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp11p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp12m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp12p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp13m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp13p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp14m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp14p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp15m TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_nimp15p TYPE integer;
ALTER TABLE ttcaop ALTER COLUMN tt_codorga TYPE integer;

-- The colours of the daily plan's cells (tthlea) are numbers (-1: none), as its SQL compares them.
ALTER TABLE tthlea ALTER COLUMN tt_ncol01 TYPE integer USING NULLIF(tt_ncol01::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol02 TYPE integer USING NULLIF(tt_ncol02::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol03 TYPE integer USING NULLIF(tt_ncol03::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol04 TYPE integer USING NULLIF(tt_ncol04::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol05 TYPE integer USING NULLIF(tt_ncol05::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol06 TYPE integer USING NULLIF(tt_ncol06::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol07 TYPE integer USING NULLIF(tt_ncol07::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol08 TYPE integer USING NULLIF(tt_ncol08::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol09 TYPE integer USING NULLIF(tt_ncol09::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol10 TYPE integer USING NULLIF(tt_ncol10::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol11 TYPE integer USING NULLIF(tt_ncol11::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol12 TYPE integer USING NULLIF(tt_ncol12::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol13 TYPE integer USING NULLIF(tt_ncol13::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol14 TYPE integer USING NULLIF(tt_ncol14::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol15 TYPE integer USING NULLIF(tt_ncol15::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol16 TYPE integer USING NULLIF(tt_ncol16::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol17 TYPE integer USING NULLIF(tt_ncol17::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol18 TYPE integer USING NULLIF(tt_ncol18::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol19 TYPE integer USING NULLIF(tt_ncol19::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol20 TYPE integer USING NULLIF(tt_ncol20::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol21 TYPE integer USING NULLIF(tt_ncol21::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol22 TYPE integer USING NULLIF(tt_ncol22::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol23 TYPE integer USING NULLIF(tt_ncol23::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol24 TYPE integer USING NULLIF(tt_ncol24::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol25 TYPE integer USING NULLIF(tt_ncol25::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol26 TYPE integer USING NULLIF(tt_ncol26::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol27 TYPE integer USING NULLIF(tt_ncol27::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol28 TYPE integer USING NULLIF(tt_ncol28::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol29 TYPE integer USING NULLIF(tt_ncol29::text, '')::integer;
ALTER TABLE tthlea ALTER COLUMN tt_ncol30 TYPE integer USING NULLIF(tt_ncol30::text, '')::integer;
