-- Part 256 (CLEEFSPES): the columns of the run's lines (sprighe) and head (sptestate) that the
-- SQL of its data class CLDEFSPES (091) reads and writes and 091.sql lacks.

CREATE TABLE IF NOT EXISTS sprighe (codditt varchar(12));
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_alfdoc varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_autfatt varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_cittest varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_codfis varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_cognome varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_comuest varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_conto integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_datanasc timestamp;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_datdoc timestamp;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_datreg timestamp;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_datregpn timestamp;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_ftfg varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_idelab integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_iden varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_idencf varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_idiva integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_imponibatt numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_imponibpass numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_imponibvaratt numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_imponibvarpass numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_impostaatt numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_impostapass numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_impserv numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_impvaratt numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_impvarpass numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_indirest varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_insmanuale varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_ivanonesp numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_ivanonespatt numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_ivanonesppass numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_nolleas numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_nome varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_numdoc integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_numregpn integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_opattive numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_opattiveman integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_oppassive numeric(18,6);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_oppassiveman integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_pariva varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_picfok varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_progr integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_provest varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_quadro varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_ragsoc varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_revcharge varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_riepilogativo varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_statest integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_statestnasc integer;
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_tipdoc varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_tipmov varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_tipoconto varchar(255);
ALTER TABLE sprighe ADD COLUMN IF NOT EXISTS sp_tipopbl varchar(255);

CREATE TABLE IF NOT EXISTS sptestate (codditt varchar(12));
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_cittest varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_comuest varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_conto integer;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_datnasc timestamp;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_iden varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_idencf varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_idiva integer;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_imponibatt numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_imponibpass numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_imponibvaratt numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_imponibvarpass numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_impostaatt numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_impostapass numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_impserv numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_impvaratt numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_impvarpass numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_indirest varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_ivanonespatt numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_ivanonesppass numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_nolleas numeric(18,6);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_picfok varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_provest varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_statest integer;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_statestnasc integer;
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_tipoconto varchar(255);
ALTER TABLE sptestate ADD COLUMN IF NOT EXISTS spt_tipopbl varchar(255);

-- The counter of the runs ("$$") of the demo company, which DuplicaElaborazione advances but does
-- not create.
INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, tb_numprog2, tb_numval, tb_numval2)
  SELECT 'DEMO', '$$', ' ', 0, 0, 0, 0, 0 WHERE NOT EXISTS (SELECT 1 FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = '$$' AND tb_numserie = ' ' AND tb_numcodl = 0);
