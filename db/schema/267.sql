-- Part 267 (CLELBMENU on CLDLBMENU): the tables and columns that its SQL reads. Types from the code
-- (the payment terms form 066 gives their ranges); shared tables merge with the other parts' files.

-- Payment terms: instalments, their start (tb_decpaga), first-instalment exception (tb_prirata),
-- excluded months, fixed day, the art. 62/2012 limit (tb_ggcalend) and the particular conditions
-- (tb_flcondp = 'S': per instalment its base, share, days and type).
CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tippaga integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_decpaga integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_numrate integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_gioiniz integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_gioiniz2 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_gioperi integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giofiss integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_mesees1 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_mesees2 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_datafdec timestamp;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_prirata varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_flcondp varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_shiftm varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_ggcalend varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_scopaga numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_speinca numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_1 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_1 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_1 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_1 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_1 varchar(30);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_2 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_2 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_2 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_2 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_2 varchar(30);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_3 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_3 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_3 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_3 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_3 varchar(30);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_4 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_4 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_4 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_4 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_4 varchar(30);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_5 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_5 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_5 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_5 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_5 varchar(30);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tipp_6 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_base_6 varchar(1);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_quota_6 numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_giorni_6 integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_desp_6 varchar(30);

-- The customer's or supplier's own excluded months and fixed day, over the payment's.
CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_mesees1 integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_mesees2 integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_giofiss integer;

-- The operators' access locks (access configuration, CLE__GVAR.bGestAccconf): a row forbids the
-- operator ac_opnome the operation ac_operaz (INS, MOD, VIS, CAN; blank all of them) in the area
-- ac_tipo ('1' accounting, '!' stock documents) on what its filled keys name: the series, the
-- document type (B/F), the warehouse, the stock reason, the accounting reason.
CREATE TABLE IF NOT EXISTS accconf (codditt varchar(12), ac_opnome varchar(20), ac_tipo varchar(1), ac_riga integer,
  PRIMARY KEY (codditt, ac_opnome, ac_tipo, ac_riga));
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_operaz varchar(3);
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_serie varchar(3);
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_tipobf integer;
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_codmaga integer;
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_caumag integer;
ALTER TABLE accconf ADD COLUMN IF NOT EXISTS ac_caucon integer;

-- Price lists, discounts and agents' commissions that CercaCondCommerciali reads.
CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_netto varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
CREATE TABLE IF NOT EXISTS sconti (codditt varchar(12));
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codart varchar(255);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscar integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_conto integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscan integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_coddest integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codtpro integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_fase integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_unmis varchar(255);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_daquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_aquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datagg timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datscad timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont1 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont2 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont3 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont4 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont5 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont6 numeric(18,6);
CREATE TABLE IF NOT EXISTS perprov (codditt varchar(12));
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codcage integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codart varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clprar integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_conto integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clpran integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_coddest integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codtpro integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_unmis varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datscad timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_provv numeric(18,6);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_vprovv numeric(18,6);

-- VAT rates (CalcolaDoc), barcodes (TrascodificaBarcodeEan128), and the registrations that
-- TestPreCancellaRegistrazione / CancellaRegistrazione read and delete.
CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_aliq numeric(18,6);
CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12), bc_code varchar(255));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_fase integer;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);
CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(1);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_flst varchar(1);
CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_integr varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_integr varchar(1);
CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_datreg timestamp;
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_numreg integer;
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_integr varchar(1);
CREATE TABLE IF NOT EXISTS pnnote (codditt varchar(12));
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_datreg timestamp;
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS py_numreg integer;

-- The article's units of measure and pricing units (ConvQuantUM, ConvertiPrezzoperUM, GestioneUMPrezzo).
CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_formula varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_um4 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_umpdapr varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_umpdapra varchar(1);
