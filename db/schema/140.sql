-- Part 140 (CLDXXLIST): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr varchar(100);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase numeric(18,6);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codroot varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codvar1 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint varchar(100);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_forn2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_perqta numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_prevar numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_giaini integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_peucos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_qtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultcos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vgiaini integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vqtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(50);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12), tb_codlavo numeric(18,6), PRIMARY KEY (codditt, tb_codlavo));
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_codlavo numeric(18,6);
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo varchar(255);

CREATE TABLE IF NOT EXISTS tablist (codditt varchar(12), tb_codlist numeric(18,6), PRIMARY KEY (codditt, tb_codlist));
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_codlist numeric(18,6);
ALTER TABLE tablist ADD COLUMN IF NOT EXISTS tb_deslist varchar(255);

CREATE TABLE IF NOT EXISTS tabtpro (codditt varchar(12), tb_codtpro numeric(18,6), PRIMARY KEY (codditt, tb_codtpro));
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_codtpro numeric(18,6);
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_destpro varchar(50);

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_desvalu numeric(18,6);
