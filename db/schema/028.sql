-- Part 028 (CLDMGLSAR): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto numeric(18,6);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox numeric(18,6);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_blocco varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gestmatr numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesubic numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS lsa_codart varchar(255);

CREATE TABLE IF NOT EXISTS artpro (ap_esist numeric(18,6));

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_fase numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis numeric(18,6);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 varchar(255);

CREATE TABLE IF NOT EXISTS listsar (codditt varchar(12));
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codlsar numeric(18,6);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_commeca varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_fase varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_flag varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_lotto varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_note numeric(18,6);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_riga numeric(18,6);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_trattato numeric(18,6);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS regdir (rd_liv1 numeric(18,6));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 numeric(18,6);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);

CREATE TABLE IF NOT EXISTS tablsar (codditt varchar(12));
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_codmagap numeric(18,6);
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_nomfileinv varchar(255);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga numeric(18,6), PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga varchar(255);

CREATE TABLE IF NOT EXISTS tabrepr (tb_codrepr numeric(18,6), PRIMARY KEY (tb_codrepr));
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_desrepr varchar(255);

