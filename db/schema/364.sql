-- Part 364 (CLDDWQVDA, the data class of 139 CLEDWQVDA, the data-warehouse analyses) and the
-- data-warehouse members of CLELBMENU (267, CLELBMENU.AnalisiDw.vb): the scenarios (tabscen), their
-- dimensions and facts (tabdime), the saved analyses (tabdwim) with their selected dimensions
-- (dwselect), filters (dwfilt), calculated fields (dwcamcal), detail visibility (dwselvis),
-- dashboards (dwcrus), layouts (dwlayoute) and exclusions (dwescl), and the history copies of each
-- (dwimsto, dwselsto, dwfilsto, dwcamsto, dwsevsto, dwlaysto, dwdatisto: key + the saving moment).

CREATE TABLE IF NOT EXISTS tabscen (tb_codscen integer NOT NULL, PRIMARY KEY (tb_codscen));
ALTER TABLE tabscen ADD COLUMN IF NOT EXISTS tb_desscen varchar(60);
ALTER TABLE tabscen ADD COLUMN IF NOT EXISTS tb_from text;

CREATE TABLE IF NOT EXISTS tabdime (tb_scenario integer NOT NULL, tb_coddimd integer NOT NULL, PRIMARY KEY (tb_scenario, tb_coddimd));
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_desdimd varchar(60);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_gruppo integer;
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_fieldname varchar(255);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_fieldnamd varchar(255);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_alias varchar(60);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_tipo varchar(1);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_ndec varchar(2);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_flcombo varchar(1);
ALTER TABLE tabdime ADD COLUMN IF NOT EXISTS tb_valtipo text;

CREATE TABLE IF NOT EXISTS tabdwim (codditt varchar(12) NOT NULL, tb_coddwim integer NOT NULL, PRIMARY KEY (codditt, tb_coddwim));
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_desdwim varchar(100);
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_dwscenario integer;
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_dwtipo varchar(1);
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_camcalc varchar(1);
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_solofsel varchar(1);
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_dwimnote text;
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_multid varchar(1);
ALTER TABLE tabdwim ADD COLUMN IF NOT EXISTS tb_selwherem text;

CREATE TABLE IF NOT EXISTS dwimsto (codditt varchar(12) NOT NULL, tb_coddwim integer NOT NULL, tb_dataora varchar(30) NOT NULL, PRIMARY KEY (codditt, tb_coddwim, tb_dataora));
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_desdwim varchar(100);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_dwscenario integer;
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_dwtipo varchar(1);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_camcalc varchar(1);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_solofsel varchar(1);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_dwimnote text;
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_multid varchar(1);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_selwherem text;
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_opnome varchar(20);
ALTER TABLE dwimsto ADD COLUMN IF NOT EXISTS tb_note1 text;

CREATE TABLE IF NOT EXISTS dwselect (codditt varchar(12) NOT NULL, ds_coddwim integer NOT NULL, ds_coddimd integer NOT NULL, PRIMARY KEY (codditt, ds_coddwim, ds_coddimd));
ALTER TABLE dwselect ADD COLUMN IF NOT EXISTS ds_order integer;
ALTER TABLE dwselect ADD COLUMN IF NOT EXISTS ds_valcombo varchar(1);
ALTER TABLE dwselect ADD COLUMN IF NOT EXISTS ds_gruppo integer;
CREATE TABLE IF NOT EXISTS dwselsto (codditt varchar(12) NOT NULL, ds_coddwim integer NOT NULL, ds_dataora varchar(30) NOT NULL, ds_coddimd integer NOT NULL, PRIMARY KEY (codditt, ds_coddwim, ds_dataora, ds_coddimd));
ALTER TABLE dwselsto ADD COLUMN IF NOT EXISTS ds_order integer;
ALTER TABLE dwselsto ADD COLUMN IF NOT EXISTS ds_valcombo varchar(1);
ALTER TABLE dwselsto ADD COLUMN IF NOT EXISTS ds_gruppo integer;

CREATE TABLE IF NOT EXISTS dwfilt (codditt varchar(12) NOT NULL, fi_coddwim integer NOT NULL, fi_progr integer NOT NULL, PRIMARY KEY (codditt, fi_coddwim, fi_progr));
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_coddimd integer;
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_alias varchar(60);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_not varchar(1);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_null varchar(1);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_tipocond varchar(12);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_val1 varchar(255);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_val2 varchar(255);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_descrval1 varchar(255);
ALTER TABLE dwfilt ADD COLUMN IF NOT EXISTS fi_readonly varchar(1);
CREATE TABLE IF NOT EXISTS dwfilsto (codditt varchar(12) NOT NULL, fi_coddwim integer NOT NULL, fi_dataora varchar(30) NOT NULL, fi_progr integer NOT NULL, PRIMARY KEY (codditt, fi_coddwim, fi_dataora, fi_progr));
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_coddimd integer;
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_alias varchar(60);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_not varchar(1);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_null varchar(1);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_tipocond varchar(12);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_val1 varchar(255);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_val2 varchar(255);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_descrval1 varchar(255);
ALTER TABLE dwfilsto ADD COLUMN IF NOT EXISTS fi_readonly varchar(1);

CREATE TABLE IF NOT EXISTS dwcamcal (codditt varchar(12) NOT NULL, cc_coddwim integer NOT NULL, cc_progr integer NOT NULL, PRIMARY KEY (codditt, cc_coddwim, cc_progr));
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_alias varchar(60);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_formula text;
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_ndec integer;
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_perc varchar(1);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_tipo varchar(1);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_tipoop varchar(1);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_alias1 varchar(60);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_alias2 varchar(60);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_fieldname1 varchar(255);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_fieldname2 varchar(255);
ALTER TABLE dwcamcal ADD COLUMN IF NOT EXISTS cc_suisubt varchar(1);
CREATE TABLE IF NOT EXISTS dwcamsto (codditt varchar(12) NOT NULL, cc_coddwim integer NOT NULL, cc_dataora varchar(30) NOT NULL, cc_progr integer NOT NULL, PRIMARY KEY (codditt, cc_coddwim, cc_dataora, cc_progr));
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_alias varchar(60);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_formula text;
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_ndec integer;
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_perc varchar(1);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_tipo varchar(1);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_tipoop varchar(1);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_alias1 varchar(60);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_alias2 varchar(60);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_fieldname1 varchar(255);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_fieldname2 varchar(255);
ALTER TABLE dwcamsto ADD COLUMN IF NOT EXISTS cc_suisubt varchar(1);

CREATE TABLE IF NOT EXISTS dwselvis (codditt varchar(12) NOT NULL, dsv_coddwim integer NOT NULL, dsv_coddimd integer NOT NULL, PRIMARY KEY (codditt, dsv_coddwim, dsv_coddimd));
ALTER TABLE dwselvis ADD COLUMN IF NOT EXISTS dsv_visdet varchar(1);
CREATE TABLE IF NOT EXISTS dwsevsto (codditt varchar(12) NOT NULL, dsv_coddwim integer NOT NULL, dsv_dataora varchar(30) NOT NULL, dsv_coddimd integer NOT NULL, PRIMARY KEY (codditt, dsv_coddwim, dsv_dataora, dsv_coddimd));
ALTER TABLE dwsevsto ADD COLUMN IF NOT EXISTS dsv_visdet varchar(1);

CREATE TABLE IF NOT EXISTS dwcrus (codditt varchar(12) NOT NULL, dd_coddwim integer NOT NULL, dd_progr integer NOT NULL, PRIMARY KEY (codditt, dd_coddwim, dd_progr));
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_alias varchar(60);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_descr varchar(100);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_control varchar(20);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_layout varchar(20);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_minimo numeric(18,6);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_massimo numeric(18,6);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_range1fin numeric(18,6);
ALTER TABLE dwcrus ADD COLUMN IF NOT EXISTS dd_range2fin numeric(18,6);

CREATE TABLE IF NOT EXISTS dwlayoute (codditt varchar(12) NOT NULL, dl_coddwim integer NOT NULL, dl_progr integer NOT NULL, PRIMARY KEY (codditt, dl_coddwim, dl_progr));
ALTER TABLE dwlayoute ADD COLUMN IF NOT EXISTS dl_tipoogg varchar(20);
ALTER TABLE dwlayoute ADD COLUMN IF NOT EXISTS dl_nomeogg varchar(100);
ALTER TABLE dwlayoute ADD COLUMN IF NOT EXISTS dl_nomeprop varchar(100);
ALTER TABLE dwlayoute ADD COLUMN IF NOT EXISTS dl_valprop text;
CREATE TABLE IF NOT EXISTS dwlaysto (codditt varchar(12) NOT NULL, dl_coddwim integer NOT NULL, dl_dataora varchar(30) NOT NULL, dl_progr integer NOT NULL, PRIMARY KEY (codditt, dl_coddwim, dl_dataora, dl_progr));
ALTER TABLE dwlaysto ADD COLUMN IF NOT EXISTS dl_tipoogg varchar(20);
ALTER TABLE dwlaysto ADD COLUMN IF NOT EXISTS dl_nomeogg varchar(100);
ALTER TABLE dwlaysto ADD COLUMN IF NOT EXISTS dl_nomeprop varchar(100);
ALTER TABLE dwlaysto ADD COLUMN IF NOT EXISTS dl_valprop text;

CREATE TABLE IF NOT EXISTS dwescl (codditt varchar(12) NOT NULL, dw_coddwim integer NOT NULL, dw_opnome varchar(20) NOT NULL, dw_ruolo varchar(20) NOT NULL, PRIMARY KEY (codditt, dw_coddwim, dw_opnome, dw_ruolo));
ALTER TABLE dwescl ADD COLUMN IF NOT EXISTS dw_escludi varchar(1);

CREATE TABLE IF NOT EXISTS dwdatisto (codditt varchar(12) NOT NULL, dds_coddwim integer NOT NULL, dds_dataora varchar(30) NOT NULL, dds_idrk integer NOT NULL, dds_nomecol varchar(100) NOT NULL, PRIMARY KEY (codditt, dds_coddwim, dds_dataora, dds_idrk, dds_nomecol));
ALTER TABLE dwdatisto ADD COLUMN IF NOT EXISTS dds_valcol text;

-- The fact table of the warehouse: the company and scenario of each row (021 adds the rest).
CREATE TABLE IF NOT EXISTS dwarehe (codditt varchar(12));
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_scenario numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_codart varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_conto numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datmov timestamp;
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quant numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valfatt numeric(18,6);

-- Look-ups: the article classes, the POS terminal of a document (retail), the VAT causals.
CREATE TABLE IF NOT EXISTS artclas1 (codditt varchar(12));
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_descla1 text;
CREATE TABLE IF NOT EXISTS artclas2 (codditt varchar(12));
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_descla2 text;
CREATE TABLE IF NOT EXISTS artclas3 (codditt varchar(12));
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_descla3 text;
CREATE TABLE IF NOT EXISTS artclas4 (codditt varchar(12));
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_descla4 text;
CREATE TABLE IF NOT EXISTS artclas5 (codditt varchar(12));
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla5 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_descla5 text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codcpos integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_codiva integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_codccos numeric(18,6);
ALTER TABLE tabcaus ADD COLUMN IF NOT EXISTS tb_descaus varchar(40);
-- dds_id keeps the order in which the cells of a snapshot were written (the column order).
ALTER TABLE dwdatisto ADD COLUMN IF NOT EXISTS dds_id bigint GENERATED BY DEFAULT AS IDENTITY;
