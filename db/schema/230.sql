-- Part 230: the tables and columns that its SQL reads and writes, in their plainest form.
-- CLDRGCONF: store installation (reoffline), first-install export by ordertbl and import, series per store.

CREATE TABLE IF NOT EXISTS reoffline (codditt varchar(12), ro_tipoinst varchar(1), PRIMARY KEY (codditt, ro_tipoinst));
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_tipoinst varchar(1);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_cartella varchar(255);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_porta integer;
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_codstab integer;
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_ultagg timestamp;

CREATE TABLE IF NOT EXISTS ordertbl (ot_nometab varchar(255));
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_nometab varchar(255);
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_perditta varchar(1);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codmaga integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codstab integer;

CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12), tb_codstab integer, PRIMARY KEY (codditt, tb_codstab));
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_codstab integer;
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_seriedef varchar(3);

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_magaz integer;

CREATE TABLE IF NOT EXISTS lotcprotc (codditt varchar(12));
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_magaz integer;

CREATE TABLE IF NOT EXISTS lotcdef (codditt varchar(12));
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_magaz integer;

CREATE TABLE IF NOT EXISTS lotcdeftc (codditt varchar(12));
ALTER TABLE lotcdeftc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE lotcdeftc ADD COLUMN IF NOT EXISTS adt_magaz integer;

CREATE TABLE IF NOT EXISTS comuni (co_codcomu varchar(10), PRIMARY KEY (co_codcomu));
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_datfin timestamp;

CREATE TABLE IF NOT EXISTS movcassa (codditt varchar(12));
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_progr integer;

CREATE TABLE IF NOT EXISTS movpunti (codditt varchar(12), mp_progr integer, PRIMARY KEY (codditt, mp_progr));
ALTER TABLE movpunti ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movpunti ADD COLUMN IF NOT EXISTS mp_progr integer;

CREATE TABLE IF NOT EXISTS rechiusc (codditt varchar(12), cc_progr integer, PRIMARY KEY (codditt, cc_progr));
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_progr integer;

CREATE TABLE IF NOT EXISTS articotc (codditt varchar(12), art_codart varchar(50), PRIMARY KEY (codditt, art_codart));
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_codart varchar(50);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_codform integer;
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_coddire varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_nomefile varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm01 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm02 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm03 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm04 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm05 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm06 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm07 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm08 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm09 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm10 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm11 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm12 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm13 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm14 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm15 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm16 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm17 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm18 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm19 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm20 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm21 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm22 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm23 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sm24 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx01 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx02 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx03 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx04 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx05 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx06 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx07 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx08 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx09 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx10 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx11 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx12 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx13 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx14 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx15 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx16 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx17 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx18 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx19 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx20 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx21 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx22 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx23 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_sx24 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo01 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo02 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo03 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo04 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo05 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo06 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo07 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo08 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo09 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo10 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo11 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo12 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo13 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo14 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo15 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo16 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo17 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo18 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo19 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo20 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo21 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo22 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo23 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_mo24 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss01 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss02 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss03 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss04 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss05 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss06 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss07 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss08 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss09 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss10 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss11 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss12 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss13 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss14 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss15 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss16 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss17 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss18 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss19 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss20 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss21 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss22 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss23 varchar(255);
ALTER TABLE articotc ADD COLUMN IF NOT EXISTS art_ss24 varchar(255);
