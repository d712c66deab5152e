-- Part 016 (CLDCPCONP, the product configurator's data class): the article columns that its
-- unit conversion (ConvQuantUMP) reads. ar_confez2, ar_unmis2 and ar_um4 are units of measure
-- and ar_formula the quantity formula (CLDLBMENU.FormulaVal), all text: where an earlier file
-- made them numeric (no text had been stored in them) they are turned to text here.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 varchar(3);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 varchar(3);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_formula varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_um4 varchar(3);
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['ar_confez2', 'ar_unmis2', 'ar_um4', 'ar_formula'] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'artico' AND column_name = c AND data_type = 'numeric') THEN
      EXECUTE format('ALTER TABLE artico ALTER COLUMN %I TYPE varchar(255) USING %I::text', c, c);
    END IF;
  END LOOP;
END $$;

-- The configurator's work table (one instance per instid) and the options of a configuration,
-- the procedures (scripts) it runs, of the company (confproc) and of the installation (proced),
-- and the options' descriptions by language (caseling).
CREATE TABLE IF NOT EXISTS ttcompcax (codditt varchar(12) NOT NULL, instid integer NOT NULL, cca_uid0 integer);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_casid integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_casobbcas varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_codart varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_codcas varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_codcascorr varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_codconf varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_codinscorr integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_consmis numeric(18,6);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_conssel varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_default varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_descase varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_descompcas varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_desridot varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_editmis varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_editprz varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_editsel varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_edittesto varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_fprezzo integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_fvalcas integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_indnum integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_indtesto integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_insobbcas varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_livello integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_mispred integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_misura numeric(18,6);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz0 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz1 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz2 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz3 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz4 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_posiz5 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_prezzo numeric(18,6);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_quotaz numeric(18,6);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_riga integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_selez varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_summary varchar(255);
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid0 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid1 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid2 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid3 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid4 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uid5 integer;
ALTER TABLE ttcompcax ADD COLUMN IF NOT EXISTS cca_uidpadre integer;
CREATE TABLE IF NOT EXISTS compcax (codditt varchar(12));
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_casid integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_casobbcas varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codart varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codcas varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codcascorr varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codconf varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_codinscorr integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_consmis numeric(18,6);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_conssel varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_default varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_descase varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_descompcas varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_desridot varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_editmis varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_editprz varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_editsel varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_edittesto varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_fprezzo integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_fvalcas integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_indnum integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_indtesto integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_insobbcas varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_livello integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_mispred integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_misura numeric(18,6);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz0 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz1 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz2 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz3 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz4 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_posiz5 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_prezzo numeric(18,6);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_quotaz numeric(18,6);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_riga integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_selez varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_summary varchar(255);
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid0 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid1 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid2 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid3 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid4 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uid5 integer;
ALTER TABLE compcax ADD COLUMN IF NOT EXISTS cca_uidpadre integer;
CREATE TABLE IF NOT EXISTS confproc (codditt varchar(12) NOT NULL, pr_codice integer NOT NULL, PRIMARY KEY (codditt, pr_codice));
CREATE TABLE IF NOT EXISTS proced (pr_codice integer NOT NULL, PRIMARY KEY (pr_codice));
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_nome varchar(50);
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_testo text;
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_tipo varchar(1);
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_scriptnet varchar(1);
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_context varchar(1);
ALTER TABLE confproc ADD COLUMN IF NOT EXISTS pr_preload varchar(1);
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_nome varchar(50);
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_testo text;
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_tipo varchar(1);
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_scriptnet varchar(1);
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_context varchar(1);
ALTER TABLE proced ADD COLUMN IF NOT EXISTS pr_preload varchar(1);
CREATE TABLE IF NOT EXISTS caseling (codditt varchar(12) NOT NULL, cal_codconf varchar(255) NOT NULL, cal_casid integer NOT NULL, cal_codling integer NOT NULL, PRIMARY KEY (codditt, cal_codconf, cal_casid, cal_codling));
ALTER TABLE caseling ADD COLUMN IF NOT EXISTS cal_descase varchar(255);
ALTER TABLE caseling ADD COLUMN IF NOT EXISTS cal_desridot varchar(255);

-- The configurator's generation of an article (Genera_ArtConf_DistChiuse): the neutral article's columns it reads and copies
-- to the new one (strCampiArtico; typed as 025 CLDMGELCT writes them), and the configuration's head (composix) it looks up
-- (ArticoloEsistente) and writes (strCampiComposix).
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_contriva varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_areacm3 integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_nummisure integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magvend integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_magnoconf integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ripriord varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gestser varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_tipitemcp3 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_scosic numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicpr varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicri varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ubicus varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_staeti varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_staetip varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codgrlo integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_indrot numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_scominpk numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_converp numeric(18,6);
CREATE TABLE IF NOT EXISTS composix (codditt varchar(12));
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_speciale varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codest1 text;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_descomp varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_dtinval timestamp;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_dtfival timestamp;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_confermato varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_conto integer;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_listino integer;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_ultagg timestamp;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_quant numeric(18,6);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codvalu integer;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_cambio numeric(18,6);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codartp varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_codcombin integer;
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_opnome varchar(255);
ALTER TABLE composix ADD COLUMN IF NOT EXISTS co_note text;
