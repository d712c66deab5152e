-- Parts 662/663 (CLEICSDAT/CLDICSDAT, the Intrastat movements of screen 207 FRMICSDAT): the
-- columns of intrac that the screen edits, keyed by company and progressive (ik_progr).
CREATE TABLE IF NOT EXISTS intrac (codditt varchar(12));
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_progr integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tipork varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_conto integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_annpar integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_alfpar varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_numpar integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_annopres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_trimpres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_mesepres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_annorif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_trimrif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_meserif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codntra numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codrsta numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codmpor varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codnomc varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_importo numeric(18,2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_valstat numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codvalu integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_cambio numeric(18,9);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_impval numeric(18,2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_massakg numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_massaum2 numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_paedest varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_proorig varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_paeprov varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_paeorig varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_prodest varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_annoel integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_numel integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_solovalstat varchar(1);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_sezdog integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_prog3pres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_numfat integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_alffat varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_datfat timestamp;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_coderog varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codmodi varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_paepag varchar(2);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_rettif varchar(1);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_sezdogrif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_protrif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_sez3rif integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_pndatreg timestamp;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_pnnumreg numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tmtipork varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tmanno integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tmserie varchar(10);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tmnumdoc integer;
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'intrac'::regclass AND contype = 'p') THEN
    ALTER TABLE intrac ADD PRIMARY KEY (codditt, ik_progr);
  END IF;
END $$;
-- The Intrastat periodicity of the company (M monthly, T quarterly, A yearly, N not liable):
-- sales in tb_intraper, purchases in tb_intraperacq; the purchase/sale side of a causal in tb_tipreg.
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_intraper varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_intraperacq varchar(50);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipreg varchar(255);
