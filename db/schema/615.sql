-- 615 CLDECIMPO (the e-commerce import of 198 CLEECIMPO; lists of 087 FRMECCLIE/FRMECDEST/FRMECIMPC).
-- The e-commerce transit database: here its tables live in this database and the code reaches them
-- through the connection string it is given (pointed at this machine). Columns as the transit
-- database screen (166 CLEECCRDB) creates them.
CREATE TABLE IF NOT EXISTS anagrax (codditt varchar(12) NOT NULL, an_contox varchar(15) NOT NULL, PRIMARY KEY (codditt, an_contox));
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_dtins timestamp NOT NULL DEFAULT now();
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_descr1 varchar(50) NOT NULL DEFAULT '';
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_descr2 varchar(50);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_cognome varchar(30);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_nome varchar(30);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_persfg varchar(1) NOT NULL DEFAULT 'F';
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_codfis varchar(16);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_pariva varchar(11);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_sesso varchar(1) NOT NULL DEFAULT 'S';
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_datnasc timestamp;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_citnasc varchar(50);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_pronasc varchar(2);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_stanasc varchar(3);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_indir varchar(70);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_cap varchar(9);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_citta varchar(50);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_prov varchar(2);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_stato varchar(3);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_telef varchar(18);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_faxtlx varchar(18);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_email varchar(100);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_codese smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_codpag smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_zona smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_categ smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_codcana smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_codling smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_listino smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_clascon smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_note2 text;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_porto varchar(3);
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_vett smallint NOT NULL DEFAULT 0;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_impbus varchar(1) NOT NULL DEFAULT 'N';
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_dtimp timestamp;
ALTER TABLE anagrax ADD COLUMN IF NOT EXISTS an_conto integer NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS destdivx (codditt varchar(12) NOT NULL, dd_contox varchar(15) NOT NULL, dd_coddestx varchar(15) NOT NULL,
  PRIMARY KEY (codditt, dd_contox, dd_coddestx));
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_dtins timestamp NOT NULL DEFAULT now();
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_nomdest varchar(50);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_nomdest2 varchar(50);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_inddest varchar(70);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_capdest varchar(9);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_locdest varchar(50);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_prodest varchar(2);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_stato varchar(3);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_telef varchar(18);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_faxtlx varchar(18);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_email varchar(100);
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_note text;
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_codzona smallint NOT NULL DEFAULT 0;
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_vett smallint NOT NULL DEFAULT 0;
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_impbus varchar(1) NOT NULL DEFAULT 'N';
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_dtimp timestamp;
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_conto integer NOT NULL DEFAULT 0;
ALTER TABLE destdivx ADD COLUMN IF NOT EXISTS dd_coddest integer NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS testordx (codditt varchar(12) NOT NULL, td_numordx varchar(50) NOT NULL, PRIMARY KEY (codditt, td_numordx));
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_contox varchar(15) NOT NULL DEFAULT '';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_coddestx varchar(15) NOT NULL DEFAULT '';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_dtins timestamp NOT NULL DEFAULT now();
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_datord timestamp NOT NULL DEFAULT now();
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_datcons timestamp;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_codpaga smallint NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_vettor smallint NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_porto varchar(3);
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_acuradi varchar(1) NOT NULL DEFAULT 'D';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_peso double precision NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_pesonetto double precision NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_speinc numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_speacc numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_speimb numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_totdoc numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_note text;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_scorpo varchar(1) NOT NULL DEFAULT 'N';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_impbus varchar(1) NOT NULL DEFAULT 'N';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_dtimp timestamp;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_tipork varchar(1) NOT NULL DEFAULT ' ';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_anno smallint NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_serie varchar(3) NOT NULL DEFAULT ' ';
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_numord integer NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_annotco smallint NOT NULL DEFAULT 0;
ALTER TABLE testordx ADD COLUMN IF NOT EXISTS td_codstag smallint NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS movordx (codditt varchar(12) NOT NULL, mo_numordx varchar(50) NOT NULL, mo_rigax integer NOT NULL,
  PRIMARY KEY (codditt, mo_numordx, mo_rigax));
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_dtins timestamp NOT NULL DEFAULT now();
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_datcons timestamp NOT NULL DEFAULT now();
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_codart varchar(18) NOT NULL DEFAULT '';
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_quant double precision NOT NULL DEFAULT 0;
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_prezzo numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_tctaglia varchar(5) NOT NULL DEFAULT '';
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_note text;
ALTER TABLE movordx ADD COLUMN IF NOT EXISTS mo_magaz smallint NOT NULL DEFAULT 0;

-- Business side: an imported destination keeps the external destination code in dd_turno; an
-- imported customer its external account in an_webuid; an imported order the external number in td_riferim.
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_turno varchar(15);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_webuid varchar(50);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_riferim varchar(50);
-- The size of a TCO row, which the import writes on each row of the commitment.
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tctaglia varchar(5);
-- A destination's province and telephone are text (as in destgen / deststo and the transit database).
ALTER TABLE destdiv ALTER COLUMN dd_prodest TYPE varchar(50) USING dd_prodest::varchar;
ALTER TABLE destdiv ALTER COLUMN dd_telef TYPE varchar(50) USING dd_telef::varchar;
-- Whether an operator is a CRM user: the import reads it of its default operator (UtentePredefinitoCrm, "Admin").
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opiscrmus varchar(1) NOT NULL DEFAULT 'N';
