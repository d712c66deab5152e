-- Part 022 (CLDICESMM): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anaziva (ai_aanno integer);
ALTER TABLE anaziva ADD COLUMN IF NOT EXISTS ai_aanno integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_stato varchar(50);

CREATE TABLE IF NOT EXISTS intrac (codditt varchar(12));
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_annopres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codnomc varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_mesepres integer;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tipork varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_tmtipork varchar(50);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_trimpres integer;

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numpac numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numpacv numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pranno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prnum numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prriga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prserie varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prtipo varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_stasino varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valorev numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valstat numeric(18,6);

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_codstat varchar(3);
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_siglacee varchar(255);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_codtpbf integer;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alffat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alfpar varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annorif numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_cambio numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coderog integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codmodi integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codntra integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codport numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codrsta numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datfat timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datpar timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datregef timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_dtiniz timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_intrarettif varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_meserif numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numfat integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numregef integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_paepag numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proforma varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tiporkfat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_trimrif numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta integer;
