-- 213 CLEDIGEDI / 319 CLDDIGEDI: letters of intent (dichint: type C customer / F supplier, year,
-- number), their print work table (ttdichint), the selection lists they are made from, and the
-- declaration data the accounts keep.
CREATE TABLE IF NOT EXISTS dichint (codditt varchar(12));
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_tipo varchar(1);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_anno integer;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_numero integer;
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['di_anno', 'di_numero'] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'dichint' AND column_name = c AND data_type <> 'integer') THEN
      EXECUTE format('ALTER TABLE dichint ALTER COLUMN %I TYPE integer USING round(%I)::integer', c, c);
    END IF;
  END LOOP;
END $$;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_conto integer;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_tipodich varchar(1);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_dataemis timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_datainval timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_datascad timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_descr varchar(255);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_impmaxplaf numeric(18,6);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_clinum varchar(50);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_clidata timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_desmerce varchar(255);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_revocata varchar(1);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_datarevoca timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_datastrev timestamp;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_chiusa varchar(1);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_idtel integer;
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_prottel varchar(50);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_statustel varchar(1);
ALTER TABLE dichint ADD COLUMN IF NOT EXISTS di_integr varchar(1);
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'dichint'::regclass AND contype = 'p') THEN
    ALTER TABLE dichint ADD PRIMARY KEY (codditt, di_tipo, di_anno, di_numero);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS ttdichint (instid integer, codditt varchar(12), di_tipo varchar(1), di_anno integer, di_numero integer, di_conto integer,
  di_tipodich varchar(1), di_dataemis timestamp, di_datainval timestamp, di_datascad timestamp, di_descr varchar(255), di_impmaxplaf numeric(18,6),
  di_clinum varchar(50), di_clidata timestamp, di_desmerce varchar(255), di_revocata varchar(1), di_datarevoca timestamp);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS sc_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS sc_conto integer;

ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_numdic varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_datdic timestamp;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_scaddic timestamp;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_maxdic numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_numdicp varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_datdicp timestamp;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codese integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tpsogiva varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_dianno numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_dinumero numeric(18,6);
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tipiva integer;
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_natura varchar(10);
