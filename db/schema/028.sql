-- Part 028 (CLDMGLSAR): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_blocco varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gestmatr varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesubic varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 numeric(18,6);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, ap_esist numeric(18,6), PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_fase integer;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS listsar (codditt varchar(12), lsa_codlsar integer, lsa_riga integer, PRIMARY KEY (codditt, lsa_codlsar, lsa_riga));
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codlsar integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_commeca integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_fase integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_flag varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_lotto integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_note varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_riga integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_trattato varchar(1);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 varchar(50);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);

CREATE TABLE IF NOT EXISTS tablsar (codditt varchar(12), tb_codlsar integer, PRIMARY KEY (codditt, tb_codlsar));
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_codmagap numeric(18,6);
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_nomfileinv varchar(255);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS tabrepr (codditt varchar(12), tb_codrepr integer, PRIMARY KEY (codditt, tb_codrepr));
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_desrepr varchar(255);

