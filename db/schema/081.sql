-- Part 081 (CLDTFSTTE): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaditac (codditt varchar(12), PRIMARY KEY (codditt));

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_accperi varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codvfde varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_scaden varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_valuta numeric(18,6);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_controp numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_dtvaluta timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_escomp integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_impval numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_causale numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codbanc integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codvalu numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_controp integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_descr text;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtdist timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtprevip timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_fldis varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_impval numeric(18,2);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_progr integer;

CREATE TABLE IF NOT EXISTS scadenec (codditt varchar(12));
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_causale numeric(18,6);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_codbanc integer;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_descr varchar(255);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_dtprevip timestamp;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_impval numeric(18,2);
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS sc_progr integer;

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_abi integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_cab integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_conbanc integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc text;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_dtulchiu timestamp;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_fido numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_flcashflow varchar(1);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldoanticipaz numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldovalulch numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_tiprap varchar(50);

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));

CREATE TABLE IF NOT EXISTS tabpecg (tb_codpecg integer, codditt varchar(12), PRIMARY KEY (tb_codpecg));
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_cauemef integer;

CREATE TABLE IF NOT EXISTS tabvfde (tb_codvfde varchar(255), PRIMARY KEY (tb_codvfde));
ALTER TABLE tabvfde ADD COLUMN IF NOT EXISTS tb_codvfgrp varchar(255);

CREATE TABLE IF NOT EXISTS tabvfgr (tb_codvfgr varchar(255), PRIMARY KEY (tb_codvfgr));
ALTER TABLE tabvfgr ADD COLUMN IF NOT EXISTS tb_flcashflow varchar(1);

CREATE TABLE IF NOT EXISTS ttsttfte (codditt varchar(12));
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_abi integer;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_cab integer;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_codbanc integer;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_codvfde varchar(255);
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_codvfgr varchar(255);
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_fido numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp1 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp10 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp11 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp12 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp2 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp3 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp4 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp5 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp6 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp7 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp8 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_imp9 numeric(18,6) DEFAULT 0;
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_origine varchar(255);
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_tipork numeric(18,6);
ALTER TABLE ttsttfte ADD COLUMN IF NOT EXISTS tt_tiposaldo varchar(50);
