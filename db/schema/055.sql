-- 055 CLERMPICK / 235 CLERMRICM (picking and goods receipt on the handheld, on 216 CLDRMPICK and 248 CLDRMRICM).
-- Columns of other tables that 216/248 once added to the picking tables (from the joins of their SQL): they made the
-- joined names ambiguous (tp_idpick of tabpick and testpic ...), so they are dropped.
ALTER TABLE IF EXISTS tabpick DROP COLUMN IF EXISTS tp_idpick;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_anno;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS mp_idpick;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_anno;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_annpar;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_aspetto;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_conto;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_datdoc;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_datpar;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_numdoc;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_numpar;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_peso;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_pesonetto;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_riferim;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_totcoll;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_fase;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_mxanno;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_mxnumdoc;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS tp_mxanno;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS tp_mxnumdoc;
ALTER TABLE IF EXISTS anaubic DROP COLUMN IF EXISTS mp_commeca;
ALTER TABLE IF EXISTS anaubic DROP COLUMN IF EXISTS mp_fase;
ALTER TABLE IF EXISTS anaubic DROP COLUMN IF EXISTS mp_lotto;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_coddest;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_conto;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_anno;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_numdoc;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_commeca;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_fase;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_lotto;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_magaz;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_numdoc;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_riga;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_ump;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS tm_anno;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS tm_numdoc;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_codart;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_serie;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS tp_mxserie;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS tp_mxtipork;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_note;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS tp_idpall;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_serie;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_serie;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_tipork;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_ubicaz;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_tipork;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS mm_unmis;
ALTER TABLE IF EXISTS tpallet DROP COLUMN IF EXISTS mp_idpall;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_vistato;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS tm_serie;
ALTER TABLE IF EXISTS movpic DROP COLUMN IF EXISTS tm_tipork;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_codart;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_alfpar;
ALTER TABLE IF EXISTS anaubic DROP COLUMN IF EXISTS mp_codart;
ALTER TABLE IF EXISTS mpallet DROP COLUMN IF EXISTS tm_tipork;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_mxserie;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_mxtipork;
ALTER TABLE IF EXISTS testprb DROP COLUMN IF EXISTS mp_tctaglia;
ALTER TABLE IF EXISTS testpic DROP COLUMN IF EXISTS tm_flevas;
-- The same for the picking columns once added to the tables they are joined with (testpac tp_ of 184 in anagra ...).
-- anagracf (323.sql, 500.sql) is made from anagra's columns: dropped before and made again after.
DROP VIEW IF EXISTS anagracf;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_anno;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_conto;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_datdoc;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_note;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_numdoc;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_peso;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_pesonetto;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_serie;
ALTER TABLE IF EXISTS anagra DROP COLUMN IF EXISTS tp_totcoll;
DO $$
BEGIN
  IF EXISTS (SELECT 1 FROM information_schema.tables WHERE table_schema = current_schema() AND table_name = 'anagra') THEN
    EXECUTE (SELECT 'CREATE VIEW anagracf AS SELECT ' || string_agg(quote_ident(column_name), ', ' ORDER BY ordinal_position) ||
                    ' FROM anagra WHERE an_tipo IN (''C'', ''F'')'
             FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'anagra' AND column_name NOT LIKE 'tb\_%');
  END IF;
END $$;
ALTER TABLE IF EXISTS artfasi DROP COLUMN IF EXISTS mp_codart;
ALTER TABLE IF EXISTS artico DROP COLUMN IF EXISTS mp_codart;
ALTER TABLE IF EXISTS movmag DROP COLUMN IF EXISTS mp_mxanno;
ALTER TABLE IF EXISTS movmag DROP COLUMN IF EXISTS mp_mxnumdoc;
ALTER TABLE IF EXISTS movmag DROP COLUMN IF EXISTS mp_mxriga;
ALTER TABLE IF EXISTS movmag DROP COLUMN IF EXISTS mp_mxserie;
ALTER TABLE IF EXISTS movmag DROP COLUMN IF EXISTS mp_mxtipork;
ALTER TABLE IF EXISTS testmag DROP COLUMN IF EXISTS an_conto;
ALTER TABLE IF EXISTS testmag DROP COLUMN IF EXISTS mp_mxanno;
ALTER TABLE IF EXISTS testmag DROP COLUMN IF EXISTS mp_mxnumdoc;
ALTER TABLE IF EXISTS testmag DROP COLUMN IF EXISTS mp_mxserie;
ALTER TABLE IF EXISTS testmag DROP COLUMN IF EXISTS mp_mxtipork;
-- A destination's postcode is text like the account's (an_cap): the lists of picking lists take ISNULL(dd_capdest, an_cap).
ALTER TABLE destdiv ALTER COLUMN dd_capdest TYPE varchar(50) USING dd_capdest::varchar;
-- Locations are codes (12 characters, '-' filled): the article's stock location and its location in a warehouse.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicst varchar(255);
ALTER TABLE artico ALTER COLUMN ar_ubicst TYPE varchar(255) USING ar_ubicst::varchar;
ALTER TABLE artmaga ALTER COLUMN am_ubicaz TYPE varchar(255) USING am_ubicaz::varchar;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_ubicaz varchar(255);
-- The row of a picking note is opened with its nomenclature code (as movmag's).
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codnomc varchar(255);
-- A check row's unit of measure of the quantity (mm_ump of the received row, as text).
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_ump varchar(255);
ALTER TABLE movpic ALTER COLUMN mp_ump TYPE varchar(255) USING mp_ump::varchar;
-- The order references of a note row (mm_or* of movprb) once added to movord too, where they made the join ambiguous.
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS mm_oranno;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS mm_ornum;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS mm_orserie;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS mm_ortipo;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS ec_oranno;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS ec_ornum;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS ec_orriga;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS ec_orserie;
ALTER TABLE IF EXISTS movord DROP COLUMN IF EXISTS ec_ortipo;
-- The note row's columns that completing a picking copies to the document row (movprb in the shape of movmag).
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_causale2 integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codtpro varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codvuo integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_commen integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_contocontr integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_datfin timestamp;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_datini timestamp;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_flcom varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_flelab varchar(1);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_flkit varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_flprznet varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_flstat varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ktriga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_misura1 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_misura2 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_misura3 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_pmtaskid integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_prezivav numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_provv numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_provv2 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont1 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont2 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont3 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont4 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont5 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_scont6 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_stasino varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_subcommeca varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ump varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_unmis varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_valorev numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_vprovv numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_vprovv2 numeric(18,6);
-- The container code of a row: the picking's completion sets it (ec_codvuo) on the document row.
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codvuo integer;
-- The levels of a location (zone 2, shelf 2, position 3, floor 3, cell 2 characters): the children of a parent location
-- are looked up by them (CLDMGDOCU.FigliUbicazione, for the document entity's TrascodificaUbicazione).
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_zona varchar(2);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_scaff varchar(2);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_posiz varchar(3);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_piano varchar(3);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_cella varchar(2);
