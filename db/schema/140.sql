-- Part 140 (CLDXXLIST): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codroot varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codvar1 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_perqta numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_prevar varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_giaini numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_peucos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_qtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultcos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vgiaini numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vqtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12), tb_codlavo numeric(18,6), PRIMARY KEY (codditt, tb_codlavo));
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_codlavo numeric(18,6);
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo text;

CREATE TABLE IF NOT EXISTS tablist (codditt varchar(12), tb_codlist numeric(18,6), PRIMARY KEY (codditt, tb_codlist));
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_codlist numeric(18,6);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_deslist text;

CREATE TABLE IF NOT EXISTS tabtpro (codditt varchar(12), tb_codtpro integer, PRIMARY KEY (codditt, tb_codtpro));
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_codtpro integer;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_destpro text;

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_desvalu text;
