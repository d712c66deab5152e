-- Part 178 (CLDTXIEDF): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS abi (codditt varchar(12));
ALTER TABLE abi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anacent (codditt varchar(12));
ALTER TABLE anacent ADD COLUMN IF NOT EXISTS anc_conto integer;
ALTER TABLE anacent ADD COLUMN IF NOT EXISTS anc_contoca integer;

CREATE TABLE IF NOT EXISTS anacent2 (codditt varchar(12));
ALTER TABLE anacent2 ADD COLUMN IF NOT EXISTS anc2_conto integer;

CREATE TABLE IF NOT EXISTS anagca (codditt varchar(12));
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_accperi varchar(255);
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_conto integer;
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_descr1 text;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_abi integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codanag integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codbanc numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codvfde varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_iban numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_partite varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_scaden varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_swift numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_trating varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS d7percip (codditt varchar(12), pe_7codperc numeric(18,6), PRIMARY KEY (codditt, pe_7codperc));
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7codanag integer;
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7codperc numeric(18,6);
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7conto integer;

CREATE TABLE IF NOT EXISTS incdiff (codditt varchar(12));
ALTER TABLE incdiff ADD COLUMN IF NOT EXISTS in_codincdiff numeric(18,6);
ALTER TABLE incdiff ADD COLUMN IF NOT EXISTS in_datscad timestamp;

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_alfdoc varchar(255);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_conto integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_contocf integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datdoc timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_ieddatregr timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_iednumregr integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_iedrigaregr integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_importo numeric(18,2);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numdoc integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_riga integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tipoivaed varchar(255);

CREATE TABLE IF NOT EXISTS pagcomp (codditt varchar(12));
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7alicom numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7alipre numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7altsom numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7annoc numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7annop numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7cdcau numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7cdstpr numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7cdstra numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7cdtri numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7codage numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7contpr varchar(1);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7contra varchar(1);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7impage numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7impenp numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7impopr numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7imppre numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7indep varchar(1);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7noncon numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7procb numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7prost numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7quopro numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7regsos numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7regtra numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7ritpre numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7ritsos numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7seqfil numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7tipo numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7totfat numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_7verra varchar(255);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_altriprev numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_compens numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_conto numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_datpag timestamp;
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_datreg timestamp;
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_datscad timestamp;
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_flcont varchar(1);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_imppag numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_impritenut numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_iva numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_nonsogg numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_nonsoggiva numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_numrata numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_numreg numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_percomp numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_perrite numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prdatscad numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_progr numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prpercomp numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prperritedit numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prperriteper numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prritendit numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_prritenper numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_rigareg numeric(18,6);
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS rtp_tipomov varchar(255);

CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));

CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfpar varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_annpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_dare numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_ieddatregr timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_iednumregr integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_iedrigaregr integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_opnome varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga integer;

CREATE TABLE IF NOT EXISTS ritenut (codditt varchar(12));
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_7annoc numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_7cdtri numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_7totfat numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_alfdoc varchar(255);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_codtpco integer;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_conto integer;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_datdoc timestamp;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_datreg timestamp;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_numdoc numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_numreg numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_progr numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_rigareg numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rt_totdoc numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_alfdoc varchar(255);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_datdoc timestamp;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_datreg timestamp;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_netto numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_numdoc numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_numreg integer;
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_residuo numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_residuofatt numeric(18,6);
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS rx_rigareg integer;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_integr varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_rgsaldato integer;

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codbdoc numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_tiporapdf varchar(255);

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipmov varchar(255);

CREATE TABLE IF NOT EXISTS tabcaus (tb_codcaus numeric(18,6), tb_anno numeric(18,6), PRIMARY KEY (tb_codcaus, tb_anno));
ALTER TABLE tabcaus ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabcaus ADD COLUMN IF NOT EXISTS tb_codtpco numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabnaut (tb_codnaut numeric(18,6), PRIMARY KEY (tb_codnaut));

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_flpagab varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tippaga integer;

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_siglaiso numeric(18,6);

CREATE TABLE IF NOT EXISTS tabstpg (tb_codstpg numeric(18,6), PRIMARY KEY (tb_codstpg));
ALTER TABLE tabstpg ADD COLUMN IF NOT EXISTS tb_tippaga integer;

CREATE TABLE IF NOT EXISTS tabtpco (tb_codtpco numeric(18,6), PRIMARY KEY (tb_codtpco));
ALTER TABLE tabtpco ADD COLUMN IF NOT EXISTS tb_destpco text;

CREATE TABLE IF NOT EXISTS tabtrib (tb_codtrib numeric(18,6), PRIMARY KEY (tb_codtrib));
ALTER TABLE tabtrib ADD COLUMN IF NOT EXISTS tb_destrib text;

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_desvalu text;

CREATE TABLE IF NOT EXISTS tasks (codditt varchar(12));
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_commeca integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_descr text;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_taskid integer;

CREATE TABLE IF NOT EXISTS ttprfatt (codditt varchar(12));
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_7annoc numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_alfdoc varchar(255);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_codrtac numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_compens numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_conto numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_datdoc timestamp;
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_datreg timestamp;
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_flchiu varchar(1);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_flsta varchar(255);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_iva numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_netto numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_nettoinc numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_nonsogg numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_numdoc numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_numreg integer;
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_percomp numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_perrite numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_residuo numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_rigareg integer;
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_ritenut numeric(18,6);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_tipork varchar(255);
ALTER TABLE ttprfatt ADD COLUMN IF NOT EXISTS rx_totdoc numeric(18,6);
