-- Part 277 (CLDEMGMAI) with 093 (CLEXXCMAI): the accounts table holds no message columns. The
-- message's id, folder, read flag and account are columns of emails; on emailconf they would make
-- every query that joins the two (CLDXXCMAI.GetMail: "WHERE em_id = ...") ambiguous.
-- This file runs after db/schema/151.sql, which adds them.
ALTER TABLE emailconf DROP COLUMN IF EXISTS em_id;
ALTER TABLE emailconf DROP COLUMN IF EXISTS em_cartella;
ALTER TABLE emailconf DROP COLUMN IF EXISTS em_letta;
ALTER TABLE emailconf DROP COLUMN IF EXISTS em_mailserver;
-- Nor does emails hold the operator or the IMAP flag of the account: GetMail joins the two on
-- em_user and reads emailconf.em_useimap.
ALTER TABLE emails DROP COLUMN IF EXISTS em_user;
ALTER TABLE emails DROP COLUMN IF EXISTS em_useimap;
