-- Part 021 (CLDDWGEND): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anazmod (codditt varchar(12), am_modulo integer, PRIMARY KEY (codditt, am_modulo));
ALTER TABLE anazmod ADD COLUMN IF NOT EXISTS am_abilit varchar(1);
ALTER TABLE anazmod ADD COLUMN IF NOT EXISTS am_modulo integer;

CREATE TABLE IF NOT EXISTS artdefx (codditt varchar(12), adx_codart varchar(255), PRIMARY KEY (codditt, adx_codart));
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lgiaini numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lvgiaini numeric(18,6);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_controp integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_perqta numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;

CREATE TABLE IF NOT EXISTS dwarehe (codditt varchar(12));
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_anno numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_anno2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_annotco numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_asccostorel numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_ascquant numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_codart varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_codcage numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_coddest2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_codlavo numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_codpaga numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_colli numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_commeca numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_conto numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_costorel numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_costorelf numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_darave numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datfin timestamp;
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datini timestamp;
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datmov timestamp;
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datmov2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_datord timestamp;
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_escomp numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_fase numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_giorno numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_giorno2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_giosett numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_giosett2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_integr numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_magaz numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_mese numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_mese2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_numdoc numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_origca varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_perqta numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_progr varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quad numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quad2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quant numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quantfatt numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_quantordi numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_riga numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_scenario numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_scpcostorel numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_scpquant numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_sem numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_sem2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_serie varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_settim numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_settim2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_tipo varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_tipore varchar(255);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_trim numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_trim2 numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_unmis numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valfatt numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valfattval numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valordi numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valordival numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valore numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valoreval numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_valprelist numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_vprovv numeric(18,6);
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS dw_vprovv2 numeric(18,6);

CREATE TABLE IF NOT EXISTS dwimpdime (codditt varchar(12));

CREATE TABLE IF NOT EXISTS dwimpsce (codditt varchar(12));

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_aammgg timestamp;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_causale numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numpac numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numpex numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS ordertbl (ot_order integer, ot_nometab varchar(255), PRIMARY KEY (ot_order));
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_perditta varchar(1);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum integer, PRIMARY KEY (tb_codcaum));

CREATE TABLE IF NOT EXISTS tabesco (codditt varchar(12), tb_codesco integer, PRIMARY KEY (codditt, tb_codesco));

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));

CREATE TABLE IF NOT EXISTS tabpeve (tb_codpeve numeric(18,6), PRIMARY KEY (tb_codpeve));
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_conclpriv integer;

CREATE TABLE IF NOT EXISTS ttdwcost (codditt varchar(12));
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_anno integer;
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_codart varchar(255);
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_costoun numeric(18,6);
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_fase numeric(18,6);
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_giorno numeric(18,6);
ALTER TABLE ttdwcost ADD COLUMN IF NOT EXISTS tt_mese numeric(18,6);

