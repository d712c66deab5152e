-- 147 CLEDBDIBA / 317 CLDDBDIBA / 318 CLE__CKDB: bills of materials (distbas), their materials
-- (movdis) with pairings (movdistc variants, movdistt sizes) and key values (movdichi), their
-- phases (cicli) with key values (ciclichi), notes (dbnote), the key values table (chipers).
CREATE TABLE IF NOT EXISTS distbas (codditt varchar(12), db_coddb varchar(255), PRIMARY KEY (codditt, db_coddb));
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS db_fascialiv varchar(10);
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS db_fantasma varchar(1);
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS db_gruppo varchar(1);

CREATE TABLE IF NOT EXISTS movdis (codditt varchar(12), md_coddb varchar(255), md_riga numeric(18,6), PRIMARY KEY (codditt, md_coddb, md_riga));
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_codfigli varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_quant numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_unmis varchar(3);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_quantump numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_ump varchar(3);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_dtinval timestamp;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_dtfival timestamp;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_codmaga integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_ultmaga integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_filtart varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_filtart2 varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_perpian numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_perpian2 numeric(18,6);
-- The pieces of the article md_quant is given for (CLEVEBOLL.LeggiArticoliMovCla, 016 CLDCPCONP).
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_perpz numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_fasefigli integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_faseiniz integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_misura1 numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_misura2 numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_misura3 numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tctipo varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tcindtagl integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tctaglia varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tccodtaf varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tccodtap varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_proven varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_interr varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tipofigl varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_coclie integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_commeca integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_opnome varchar(20);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_ultagg timestamp;
-- The columns that 016 CLDCPCONP's generation of an article copies from the neutral one's rows; md_formqta,
-- md_formmis1-3, md_fvallegame and md_fistanza are the numbers of its procedures (confproc).
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_sfrido numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_sottopr varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_formula varchar(255);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_ritardo numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_lottoin integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_lottofi integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_formqta integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_formmis1 integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_formmis2 integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_formmis3 integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_fvallegame integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_fistanza integer;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_fllapcp3 varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_flconvccp3 varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_flqtavcp3 varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_flqtaccp3 varchar(1);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_moltform numeric(18,6);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_notemolt text;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_tccodvar varchar(50);
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_aggcp2 varchar(1);

CREATE TABLE IF NOT EXISTS cicli (codditt varchar(12));
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_coddb varchar(255);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_riga numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_fase integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_codlavo integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_codcent integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_magcent numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_magtran numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_dtinval timestamp;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_dtfival timestamp;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_filtart varchar(50);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_filtart2 varchar(50);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_tempatt numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_tempattmo numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_tempese numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_tempesemo numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_temptra numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_terzista integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_coclie integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_commeca integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_codrepa integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_indfraz numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_indsovr numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_livrecu numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_relazsuc numeric(18,6);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_lottoin integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_lottofi integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_unlav varchar(3);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_fvallegame integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_fdesnote integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_ftempatt integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_ftempese integer;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_aggcp2 varchar(1);
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'cicli'::regclass AND contype = 'p') THEN
    ALTER TABLE cicli ADD PRIMARY KEY (codditt, dd_coddb, dd_riga);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS movdistc (codditt varchar(12), mdc_coddb varchar(255), mdc_riga numeric(18,6), mdc_rigaa numeric(18,6),
  mdc_tccodvarp varchar(50), mdc_tccodvarf varchar(50), PRIMARY KEY (codditt, mdc_coddb, mdc_riga, mdc_rigaa));
CREATE TABLE IF NOT EXISTS movdistt (codditt varchar(12), mdt_coddb varchar(255), mdt_riga numeric(18,6), mdt_rigaa numeric(18,6),
  mdt_tccodvarf varchar(50), mdt_tcindtaglf integer, mdt_tcindtaglp integer, mdt_tctagliap varchar(50), PRIMARY KEY (codditt, mdt_coddb, mdt_riga, mdt_rigaa));
CREATE TABLE IF NOT EXISTS movdichi (codditt varchar(12), mdc_coddb varchar(255), mdc_riga numeric(18,6), mdc_codchia varchar(20), mdc_valchia varchar(50),
  PRIMARY KEY (codditt, mdc_coddb, mdc_riga, mdc_codchia));
CREATE TABLE IF NOT EXISTS ciclichi (codditt varchar(12), ddc_coddb varchar(255), ddc_riga numeric(18,6), ddc_codchia varchar(20), ddc_valchia varchar(50),
  PRIMARY KEY (codditt, ddc_coddb, ddc_riga, ddc_codchia));
CREATE TABLE IF NOT EXISTS dbnote (codditt varchar(12), dbn_coddb varchar(255), dbn_codpadre varchar(50), dbn_commeca integer, dbn_lottoin integer,
  dbn_codclie integer, dbn_dtinval timestamp, dbn_note text, PRIMARY KEY (codditt, dbn_coddb, dbn_codpadre, dbn_commeca, dbn_lottoin, dbn_codclie, dbn_dtinval));
CREATE TABLE IF NOT EXISTS chipers (codditt varchar(12), cp_codchia varchar(20), cp_valchia varchar(50), cp_desvalchia varchar(255),
  PRIMARY KEY (codditt, cp_codchia, cp_valchia));

ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_coddb varchar(255);
ALTER TABLE tabtagl ADD COLUMN IF NOT EXISTS tb_indtagl integer;
ALTER TABLE tabtagl ADD COLUMN IF NOT EXISTS tb_dest varchar(50);
