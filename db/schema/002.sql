-- Part 002 (CLD__CEDI): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaccen (codditt varchar(12));
ALTER TABLE anaccen ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anacesp (codditt varchar(12));
ALTER TABLE anacesp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codanag integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codpcon varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_partite varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_scaden varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdef (codditt varchar(12));
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdefo (codditt varchar(12));
ALTER TABLE artdefo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdeftc (codditt varchar(12));
ALTER TABLE artdeftc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdeftco (codditt varchar(12));
ALTER TABLE artdeftco ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdefx (codditt varchar(12), adx_codart varchar(255), PRIMARY KEY (codditt, adx_codart));
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdefxo (codditt varchar(12));
ALTER TABLE artdefxo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdefxtc (codditt varchar(12));
ALTER TABLE artdefxtc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artdefxtco (codditt varchar(12));
ALTER TABLE artdefxtco ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artlif (codditt varchar(12));
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_carfor integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_carpro integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_carvar integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_daordi integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_giaini integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_ordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_prenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_rescli integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_resfor integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_scacli integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_scapro integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_scavar integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_sommat integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vcarfor integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vcarpro integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vcarvar integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vdaordi integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vgiaini integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vimpeg numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vordin numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vprenot numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vrescli integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vresfor integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vscacli integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vscapro integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_vscavar integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artprotc (codditt varchar(12));
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist01 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist02 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist03 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist04 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist05 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist06 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist07 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist08 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist09 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist10 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist11 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist12 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist13 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist14 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist15 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist16 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist17 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist18 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist19 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist20 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist21 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist22 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist23 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_esist24 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg01 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg02 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg03 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg04 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg05 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg06 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg07 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg08 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg09 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg10 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg11 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg12 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg13 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg14 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg15 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg16 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg17 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg18 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg19 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg20 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg21 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg22 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg23 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_impeg24 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin01 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin02 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin03 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin04 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin05 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin06 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin07 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin08 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin09 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin10 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin11 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin12 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin13 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin14 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin15 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin16 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin17 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin18 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin19 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin20 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin21 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin22 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin23 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_ordin24 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot01 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot02 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot03 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot04 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot05 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot06 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot07 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot08 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot09 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot10 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot11 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot12 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot13 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot14 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot15 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot16 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot17 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot18 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot19 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot20 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot21 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot22 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot23 numeric(18,6);
ALTER TABLE artprotc ADD COLUMN IF NOT EXISTS apt_prenot24 numeric(18,6);

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_daordi integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_esist numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_giaini numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_prenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_qtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vdaordi integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vgiaini numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vimpeg numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vordin numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vprenot numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_vqtalif numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artproxtc (codditt varchar(12));
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist01 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist02 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist03 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist04 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist05 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist06 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist07 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist08 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist09 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist10 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist11 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist12 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist13 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist14 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist15 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist16 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist17 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist18 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist19 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist20 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist21 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist22 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist23 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_esist24 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg01 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg02 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg03 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg04 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg05 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg06 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg07 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg08 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg09 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg10 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg11 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg12 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg13 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg14 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg15 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg16 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg17 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg18 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg19 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg20 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg21 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg22 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg23 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_impeg24 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin01 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin02 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin03 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin04 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin05 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin06 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin07 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin08 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin09 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin10 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin11 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin12 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin13 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin14 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin15 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin16 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin17 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin18 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin19 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin20 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin21 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin22 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin23 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_ordin24 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot01 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot02 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot03 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot04 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot05 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot06 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot07 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot08 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot09 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot10 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot11 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot12 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot13 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot14 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot15 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot16 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot17 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot18 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot19 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot20 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot21 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot22 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot23 numeric(18,6);
ALTER TABLE artproxtc ADD COLUMN IF NOT EXISTS apt_prenot24 numeric(18,6);

CREATE TABLE IF NOT EXISTS assris (codditt varchar(12));
ALTER TABLE assris ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS attconsc (codditt varchar(12));
ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS attconscd (codditt varchar(12));
ALTER TABLE attconscd ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS attprevc (codditt varchar(12));
ALTER TABLE attprevc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS attprevcd (codditt varchar(12));
ALTER TABLE attprevcd ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS avlavp (codditt varchar(12));
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS budgetd (codditt varchar(12));

CREATE TABLE IF NOT EXISTS budgetdmen (codditt varchar(12));

CREATE TABLE IF NOT EXISTS budgetmen (codditt varchar(12));

CREATE TABLE IF NOT EXISTS cabudget (codditt varchar(12));
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cacoefcdc (codditt varchar(12));
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS capesidr (codditt varchar(12));
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS collaudi (codditt varchar(12));
ALTER TABLE collaudi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS collsotl (codditt varchar(12));
ALTER TABLE collsotl ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS comchiu (codditt varchar(12));
ALTER TABLE comchiu ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_dataggb timestamp;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_dataggc timestamp;
ALTER TABLE commess ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS comop (codditt varchar(12));
ALTER TABLE comop ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12), cap_codcrac integer, cap_opcrmincpr varchar(255), PRIMARY KEY (codditt, cap_codcrac, cap_opcrmincpr));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS crmults (codditt varchar(12));
ALTER TABLE crmults ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cvpreven (codditt varchar(12));
ALTER TABLE cvpreven ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cvprevmov (codditt varchar(12));
ALTER TABLE cvprevmov ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;

CREATE TABLE IF NOT EXISTS documtas (codditt varchar(12));
ALTER TABLE documtas ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS dwareh (codditt varchar(12));
ALTER TABLE dwareh ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS dwarehe (codditt varchar(12));
ALTER TABLE dwarehe ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emailall (codditt varchar(12));
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emaildac (codditt varchar(12));
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emaildes (emd_id integer, emd_opdest varchar(255), emd_tipodes varchar(255), codditt varchar(12), PRIMARY KEY (emd_id, emd_opdest, emd_tipodes));
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emaildir (codditt varchar(12));
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emails (em_id integer, codditt varchar(12), PRIMARY KEY (em_id));
ALTER TABLE emails ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS estromis (codditt varchar(12));
ALTER TABLE estromis ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS flussi (codditt varchar(12));
ALTER TABLE flussi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS information_schema (columns numeric(18,6));
ALTER TABLE information_schema ADD COLUMN IF NOT EXISTS columns numeric(18,6);
ALTER TABLE information_schema ADD COLUMN IF NOT EXISTS data_type varchar(255);
ALTER TABLE information_schema ADD COLUMN IF NOT EXISTS rel_dbpers varchar(1);

CREATE TABLE IF NOT EXISTS intrac (codditt varchar(12));
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS keycoll (codditt varchar(12));
ALTER TABLE keycoll ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS keyord (codditt varchar(12), ko_tipork varchar(255), ko_anno integer, ko_serie varchar(255), ko_numord integer, ko_riga integer, PRIMARY KEY (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga));
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS keyprb (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_netto varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_note text;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS tb_numserie varchar(50);

CREATE TABLE IF NOT EXISTS listprod (codditt varchar(12));
ALTER TABLE listprod ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS listprodtc (codditt varchar(12));
ALTER TABLE listprodtc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movcesp (codditt varchar(12));
ALTER TABLE movcesp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movcesp ADD COLUMN IF NOT EXISTS me_codcesp numeric(18,6);
ALTER TABLE movcesp ADD COLUMN IF NOT EXISTS me_datreg timestamp;
ALTER TABLE movcesp ADD COLUMN IF NOT EXISTS me_riga numeric(18,6);

CREATE TABLE IF NOT EXISTS movcla (codditt varchar(12));
ALTER TABLE movcla ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movcona (codditt varchar(12));
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movf24 (codditt varchar(12));
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movfpr (codditt varchar(12));
ALTER TABLE movfpr ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movmags (codditt varchar(12));
ALTER TABLE movmags ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movmagtc (codditt varchar(12));
ALTER TABLE movmagtc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movmatr (codditt varchar(12));
ALTER TABLE movmatr ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12), mo_tipork varchar(50), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_vers integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movords (codditt varchar(12));
ALTER TABLE movords ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movordtc (codditt varchar(12));
ALTER TABLE movordtc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movpac (codditt varchar(12));
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movrdo (codditt varchar(12));
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movubic (codditt varchar(12));
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS movusat (codditt varchar(12));
ALTER TABLE movusat ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS mpallet (codditt varchar(12));
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS ordertbl (ot_order integer, ot_istmp varchar(1), PRIMARY KEY (ot_order));
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_istmp varchar(1);
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_nometab varchar(255);
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_order integer;
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_perditta varchar(1);
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS tb_numtipo varchar(50);

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12), ol_progr integer, PRIMARY KEY (codditt, ol_progr));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS ordlisttc (codditt varchar(12));
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS oresol (codditt varchar(12));
ALTER TABLE oresol ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;

CREATE TABLE IF NOT EXISTS pagcomp (codditt varchar(12));
ALTER TABLE pagcomp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS perprov (codditt varchar(12));
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clpran integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_clprar integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codart varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codcage integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_coddest integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_codtpro integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_conto integer;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_datscad timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_provv numeric(18,6);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_ultagg timestamp;
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_unmis varchar(255);
ALTER TABLE perprov ADD COLUMN IF NOT EXISTS per_vprovv numeric(18,6);

CREATE TABLE IF NOT EXISTS pnnote (codditt varchar(12));
ALTER TABLE pnnote ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS prevent (codditt varchar(12));
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_actcost integer;
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_costotot numeric(18,6);
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_diffcost integer;
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_remcost numeric(18,6);
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_totcost numeric(18,6);
ALTER TABLE prevent ADD COLUMN IF NOT EXISTS pre_totdiffcost numeric(18,6);

CREATE TABLE IF NOT EXISTS prfatt (codditt varchar(12));
ALTER TABLE prfatt ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS pria2comp (codditt varchar(12));
ALTER TABLE pria2comp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));
ALTER TABLE priana ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS princomp (codditt varchar(12));
ALTER TABLE princomp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS princpag (codditt varchar(12));
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS an_codanag integer;
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS an_partite varchar(1);
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS an_scaden varchar(1);
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS an_tipo varchar(50);
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS tb_azgestscad varchar(1);
ALTER TABLE princpag ADD COLUMN IF NOT EXISTS tb_ventil varchar(1);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS proeseb (codditt varchar(12));
ALTER TABLE proeseb ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS proesec (codditt varchar(12));
ALTER TABLE proesec ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS provvig (codditt varchar(12));
ALTER TABLE provvig ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS rappdif (codditt varchar(12));
ALTER TABLE rappdif ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS rappnc (codditt varchar(12));
ALTER TABLE rappnc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS rechicas (codditt varchar(12));
ALTER TABLE rechicas ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS reincpag (codditt varchar(12));
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_tipork varchar(255);

CREATE TABLE IF NOT EXISTS ritenut (codditt varchar(12));
ALTER TABLE ritenut ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS rsmriel (codditt varchar(12));
ALTER TABLE rsmriel ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS scadenec (codditt varchar(12));
ALTER TABLE scadenec ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS schetrasp (codditt varchar(12));
ALTER TABLE schetrasp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS sconti (codditt varchar(12));
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_aquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscan integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_clscar integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codart varchar(255);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_coddest integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_codtpro integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_conto integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_daquant numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datagg timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_datscad timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_fase integer;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont1 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont2 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont3 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont4 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont5 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_scont6 numeric(18,6);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_ultagg timestamp;
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS so_unmis varchar(255);
ALTER TABLE sconti ADD COLUMN IF NOT EXISTS us_english numeric(18,6);

CREATE TABLE IF NOT EXISTS statven (codditt varchar(12));
ALTER TABLE statven ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS subcomm (codditt varchar(12));
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS an_codpcon varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_ac12iva numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcap varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcitta varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodabi varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcab varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcaf numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcc varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcoddpr varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodf varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodgrua numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcca varchar(255);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcon varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodstud varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azdichuni varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azdoppes varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azesconc varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azgestscad varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azindir varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aznranid varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aznranrf varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aznrtipo varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azpiva varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azprov varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags1 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags2 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrifriba varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azsolo740 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_1 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_2 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_3 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_4 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_5 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_6 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_7 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_8 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_aztmacq_9 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_capdelco numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_capnumaz numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_capsotco varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_capvalaz varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_capverco numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codanaz varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codatt varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codattx varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codstatos varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codtcdc integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crediva numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crivacomp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crivacompa varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crivacut numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crivacuta numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_datascad timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_descatt varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtatsw timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtavsw timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulaca timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulcalamm timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulcontce timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulel timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulgm timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtullg timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtullgp timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulliq timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulliqtri timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulmrp timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulplaf timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulplaf2 timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulplaf3 timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulppj timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulrci timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulrcv timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulregce timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulrv timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulst timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulsv timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulvat timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulvcs timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulvng timestamp;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escompp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_flriccf varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_intraper varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_intraperacq varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_1 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_10 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_2 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_3 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_4 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_5 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_6 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_7 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_8 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mascli_9 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_1 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_10 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_2 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_3 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_4 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_5 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_6 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_7 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_8 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_masfor_9 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mentri varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_mesech numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_multatt varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_natura varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_numtipo varchar(255);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_oratsw varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_oravsw varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pgullg varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pgullgp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pgulregce numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_plafond numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_plafond2 numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_plafond3 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pravlg numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pravlgp numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_prcagm varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_prdalg numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_prdalgp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_prscgm numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_recuiva numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_regautotr varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_rgulel varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_rgullg varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_rgullgp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_rgulrci varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_rgulrcv varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_riulgm varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_riullg numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_riullgp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_siglasoc varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_subcdat varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_uffiva varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_ventil varchar(1);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, tb_cassper integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_cassper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_casspro integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_datper timestamp;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_datpro timestamp;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_enagper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_enagpro integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_endtper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_endtpro integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_fatper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_fatpro integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_incaper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_incapro integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_minrecu integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_proper integer;
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_propro integer;

CREATE TABLE IF NOT EXISTS tabduri (codditt varchar(12));
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_carfor integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_carpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_carvar integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_daordi integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_giaini integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_impeg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_ordin integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_prenot integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_rescli integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_resfor integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_scacli integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_scapro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_scavar integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_sommat integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vcarfor integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vcarpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vcarvar integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vdaordi integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vgiaini integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vimpeg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vordin integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vprenot integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vrescli integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vresfor integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vscacli integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vscapro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS ap_vscavar integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apt_esist numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apt_impeg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apt_ordin numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apt_prenot numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_daordi integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_esist integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_giaini integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_impeg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_ordin integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_prenot integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_qtalif numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vdaordi integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vgiaini integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vimpeg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vordin integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vprenot integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS apx_vqtalif numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS co_dataggb timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS co_dataggc timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS mmp_tipork varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_actcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_costotot numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_diffcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_remcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_totcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS pre_totdiffcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_ac12iva numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_cassper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_casspro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_crediva numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_datper timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_datpro timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_dtullg timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_dtulliq timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_dtulst timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_enagper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_enagpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_endtper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_endtpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_fatper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_fatpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_incaper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_incapro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_minrecu integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_numtipo varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_pravlg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_prdalg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_proper integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_propro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_rgullg varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_riullg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_ualfdoc varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_udatreg timestamp;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unumpag integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unumpro integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unumreg integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unureg integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_utipreg varchar(255);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_actcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_actdur integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_actqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_actwork integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_basecost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_basedur numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_baseqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_basework numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_cost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_diffcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_diffdur integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_diffqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_diffwork integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_dur numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_flevas varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordcostprg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_orddiffcost integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_orddiffqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_orddiffwork integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordflevas varchar(50);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordqtaprg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordremcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordremqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordremwork numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordwork integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_ordworkprg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_pctordcomp integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_pctworkcomp integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_qta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_remcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_remdur numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_remqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_remwork numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totactcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totdiffcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totdiffqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totdiffwork numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totqta numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totremcost numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_totwork numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tsk_work numeric(18,6);

CREATE TABLE IF NOT EXISTS tablipe (codditt varchar(12));
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tablpro (codditt varchar(12));
ALTER TABLE tablpro ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabmfpr (codditt varchar(12));
ALTER TABLE tabmfpr ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabnuma (codditt varchar(12), tb_numtipo varchar(255), tb_numserie bpchar, tb_numcodl integer, PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl));
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numcodl integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numserie bpchar;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numtipo varchar(255);

CREATE TABLE IF NOT EXISTS tabpick (codditt varchar(12), tb_codpick integer, PRIMARY KEY (codditt, tb_codpick));
ALTER TABLE tabpick ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabprcr (codditt varchar(12), tb_codprcr numeric(18,6), PRIMARY KEY (codditt, tb_codprcr));
ALTER TABLE tabprcr ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabpriv (codditt varchar(12));
ALTER TABLE tabpriv ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabprob (codditt varchar(12), tb_codprob numeric(18,6), PRIMARY KEY (codditt, tb_codprob));
ALTER TABLE tabprob ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabprog (codditt varchar(12));
ALTER TABLE tabprog ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabprve (codditt varchar(12));
ALTER TABLE tabprve ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabregb (codditt varchar(12));
ALTER TABLE tabregb ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tasks (codditt varchar(12));
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_actcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_actdur integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_actqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_actwork integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_basedur numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_cost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_diffcost integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_diffdur integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_diffqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_diffwork integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_dur numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_flevas varchar(50);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordcost integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordcostprg numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_orddiffcost integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_orddiffqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_orddiffwork integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordflevas varchar(50);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordqtaprg numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordremcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordremqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordremwork numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordwork integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_ordworkprg numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_pctordcomp integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_pctworkcomp integer;
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_qta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_remcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_remdur numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_remqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_remwork numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totactcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totdiffcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totdiffqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totdiffwork numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totqta numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totremcost numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_totwork numeric(18,6);
ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_work numeric(18,6);

CREATE TABLE IF NOT EXISTS testf24 (codditt varchar(12));
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testmags (codditt varchar(12));
ALTER TABLE testmags ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testords (codditt varchar(12));
ALTER TABLE testords ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testpac (codditt varchar(12));
ALTER TABLE testpac ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testpic (codditt varchar(12));
ALTER TABLE testpic ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testprbc (codditt varchar(12));
ALTER TABLE testprbc ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testrda (codditt varchar(12));
ALTER TABLE testrda ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testrdo (codditt varchar(12));
ALTER TABLE testrdo ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tpallet (codditt varchar(12));
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS valcoll (codditt varchar(12));
ALTER TABLE valcoll ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS valtask (codditt varchar(12));
ALTER TABLE valtask ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS valutaz (codditt varchar(12));
ALTER TABLE valutaz ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS valvalu (codditt varchar(12));
ALTER TABLE valvalu ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS zzassris (codditt varchar(12));
ALTER TABLE zzassris ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS zzattivit (codditt varchar(12));
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS codditt varchar(12);
