-- Part 006 (CLD__MENU): the tables and columns that the menu, the login and the operator
-- jobs read and write. Types from the code; shared tables merge with the other parts' files
-- (the key columns are added again, for a table that another part's file created first).

CREATE TABLE IF NOT EXISTS operat (opnome varchar(20), PRIMARY KEY (opnome));
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opnome varchar(20);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS oppasswd varchar(40);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opabil varchar(1);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opdatscad timestamp;
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opazienda varchar(50);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opruolo varchar(20);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opcodling integer;
ALTER TABLE operat ADD COLUMN IF NOT EXISTS oploginsql varchar(50);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS oppasssql varchar(50);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opgruppo integer;
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opsulimiti varchar(1);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opsumail varchar(100);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opsutipouser varchar(1);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opdescont varchar(50);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opdescont2 varchar(50);
ALTER TABLE operat ADD COLUMN IF NOT EXISTS opsuimage text;

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags1 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags2 varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcon varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azpiva varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcap varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_codattx varchar(50);

CREATE TABLE IF NOT EXISTS anazmod (codditt varchar(12), am_modulo integer, PRIMARY KEY (codditt, am_modulo));
ALTER TABLE anazmod ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE anazmod ADD COLUMN IF NOT EXISTS am_modulo integer;
ALTER TABLE anazmod ADD COLUMN IF NOT EXISTS am_abilit varchar(1);

CREATE TABLE IF NOT EXISTS tabinsg (tb_codinsg integer, PRIMARY KEY (tb_codinsg));
ALTER TABLE tabinsg ADD COLUMN IF NOT EXISTS tb_codinsg integer;

CREATE TABLE IF NOT EXISTS menupop (mnlivello integer, mnliv1 integer, mnliv2 integer, mnliv3 integer, PRIMARY KEY (mnlivello, mnliv1, mnliv2, mnliv3));
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnlivello integer;
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnliv1 integer;
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnliv2 integer;
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnliv3 integer;
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mndescr varchar(100);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnprogr varchar(50);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnparam varchar(100);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mncodstringa varchar(50);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mncaption varchar(100);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnnomtabella varchar(50);
ALTER TABLE menupop ADD COLUMN IF NOT EXISTS mnlungdescr integer;

CREATE TABLE IF NOT EXISTS menulin (mnllivello integer, mnlliv1 integer, mnlliv2 integer, mnlliv3 integer, mnlcodling integer, PRIMARY KEY (mnllivello, mnlliv1, mnlliv2, mnlliv3, mnlcodling));
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnllivello integer;
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnlliv1 integer;
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnlliv2 integer;
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnlliv3 integer;
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnlcodling integer;
ALTER TABLE menulin ADD COLUMN IF NOT EXISTS mnldescr varchar(100);

CREATE TABLE IF NOT EXISTS menuop (mnooperat varchar(20), mnolivellopr integer, mnoliv1pr integer, mnoliv2pr integer, PRIMARY KEY (mnooperat, mnolivellopr, mnoliv1pr, mnoliv2pr));
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnooperat varchar(20);
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnolivellopr integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnoliv1pr integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnoliv2pr integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnodescr varchar(100);
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnolivello integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnoliv1 integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnoliv2 integer;
ALTER TABLE menuop ADD COLUMN IF NOT EXISTS mnoliv3 integer;

CREATE TABLE IF NOT EXISTS accmoduli (mnmd_nomprog varchar(50), mnmd_modulo integer, PRIMARY KEY (mnmd_nomprog, mnmd_modulo));
ALTER TABLE accmoduli ADD COLUMN IF NOT EXISTS mnmd_nomprog varchar(50);
ALTER TABLE accmoduli ADD COLUMN IF NOT EXISTS mnmd_modulo integer;

CREATE TABLE IF NOT EXISTS accoper (mnop_gruppo integer, mnop_nomprog varchar(50), PRIMARY KEY (mnop_gruppo, mnop_nomprog));
ALTER TABLE accoper ADD COLUMN IF NOT EXISTS mnop_gruppo integer;
ALTER TABLE accoper ADD COLUMN IF NOT EXISTS mnop_nomprog varchar(50);
ALTER TABLE accoper ADD COLUMN IF NOT EXISTS mnop_abilit varchar(1);

CREATE TABLE IF NOT EXISTS accopeu (mnou_opnome varchar(20), mnou_nomprog varchar(50), PRIMARY KEY (mnou_opnome, mnou_nomprog));
ALTER TABLE accopeu ADD COLUMN IF NOT EXISTS mnou_opnome varchar(20);
ALTER TABLE accopeu ADD COLUMN IF NOT EXISTS mnou_nomprog varchar(50);
ALTER TABLE accopeu ADD COLUMN IF NOT EXISTS mnou_abilit varchar(1);

CREATE TABLE IF NOT EXISTS recents ();
ALTER TABLE recents ADD COLUMN IF NOT EXISTS rt_ultagg timestamp;

CREATE TABLE IF NOT EXISTS aziende (azcodaz varchar(50), PRIMARY KEY (azcodaz));
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azcodaz varchar(50);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azdescr varchar(100);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azopgrup integer;
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azext varchar(50);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azdatatype varchar(20);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azconnect text;
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azprefix varchar(20);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS azsubdatatype varchar(20);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS az_adoprovider varchar(50);
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS az_adoconnect text;
ALTER TABLE aziende ADD COLUMN IF NOT EXISTS az_rdsservername varchar(100);

CREATE TABLE IF NOT EXISTS accazi (opaz_opnome varchar(50), opaz_codazi varchar(50), PRIMARY KEY (opaz_opnome, opaz_codazi));
ALTER TABLE accazi ADD COLUMN IF NOT EXISTS opaz_opnome varchar(50);
ALTER TABLE accazi ADD COLUMN IF NOT EXISTS opaz_codazi varchar(50);
ALTER TABLE accazi ADD COLUMN IF NOT EXISTS opaz_abilit varchar(1);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv3 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idut varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv1 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv3 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_idut varchar(20);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_nomprop varchar(100);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_valprop text;

CREATE TABLE IF NOT EXISTS tabnuma (codditt varchar(12), tb_numtipo varchar(255), tb_numserie bpchar, tb_numcodl integer, PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl));
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numtipo varchar(255);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numserie bpchar;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numcodl integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numval numeric(18,6);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_alfpro varchar(255);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numdata timestamp;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numflag varchar(255);

CREATE TABLE IF NOT EXISTS actlog (al_id bigint GENERATED BY DEFAULT AS IDENTITY, PRIMARY KEY (al_id));
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_id bigint;
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_data timestamp;
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_opnome varchar(20);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_prog varchar(50);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_nomogg varchar(50);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_tabella varchar(50);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_chiave text;
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_tipo varchar(1);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_oper varchar(1);
ALTER TABLE actlog ADD COLUMN IF NOT EXISTS al_descr text;

CREATE TABLE IF NOT EXISTS release (rel_sw varchar(20), PRIMARY KEY (rel_sw));
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_sw varchar(20);
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_maior integer;
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_minor integer;
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_pers varchar(30);
ALTER TABLE release ADD COLUMN IF NOT EXISTS rel_dbpers varchar(1);


CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codciva integer;

CREATE TABLE IF NOT EXISTS dalconf (dl_nome varchar(20), PRIMARY KEY (dl_nome));
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_nome varchar(20);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_nometab varchar(50);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_perditta varchar(1);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_prefisso varchar(10);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_campichiave varchar(200);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_tipocampichiave varchar(100);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_descampo varchar(100);
ALTER TABLE dalconf ADD COLUMN IF NOT EXISTS dl_db varchar(10);

CREATE TABLE IF NOT EXISTS ordertbl (ot_order integer, PRIMARY KEY (ot_order));
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_order integer;
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_nometab varchar(255);
ALTER TABLE ordertbl ADD COLUMN IF NOT EXISTS ot_perditta varchar(1);

CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_codling integer;
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_desling text;
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_vbname varchar(20);

CREATE TABLE IF NOT EXISTS uiconf (ui_db varchar(255), ui_ditta varchar(255), ui_tipodoc varchar(255), ui_child varchar(255), ui_form varchar(255), ui_opnome varchar(255), ui_ruolo varchar(255), ui_codling integer, ui_ctrltype varchar(255), ui_ctrlname varchar(255), ui_gridcol varchar(255), ui_comboitem varchar(255), ui_nomprop varchar(255), PRIMARY KEY (ui_db, ui_ditta, ui_tipodoc, ui_child, ui_form, ui_opnome, ui_ruolo, ui_codling, ui_ctrltype, ui_ctrlname, ui_gridcol, ui_comboitem, ui_nomprop));
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_db varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ditta varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_tipodoc varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_child varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_form varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_opnome varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ruolo varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_codling integer;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ctrltype varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ctrlname varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_gridcol varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_comboitem varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_nomprop varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_valprop text;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_usascript varchar(1);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_script text;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_parent text;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_progr integer;

CREATE TABLE IF NOT EXISTS crmop (codditt varchar(12), cop_opnome varchar(255), PRIMARY KEY (codditt, cop_opnome));
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_opnome varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_tipork varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcage integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codruaz varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;

CREATE TABLE IF NOT EXISTS tabmast (tb_codpcon varchar(50), tb_codmast integer, PRIMARY KEY (tb_codpcon, tb_codmast));
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codmast integer;
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_tipomast varchar(50);
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_desmast varchar(50);

CREATE TABLE IF NOT EXISTS tabpcon (tb_codpcon varchar(50), PRIMARY KEY (tb_codpcon));
ALTER TABLE tabpcon ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);
ALTER TABLE tabpcon ADD COLUMN IF NOT EXISTS tb_struttura varchar(1);

CREATE TABLE IF NOT EXISTS comuni (co_codcomu varchar(10), PRIMARY KEY (co_codcomu));
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_codcomu varchar(10);
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_codcom4 varchar(4);
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_denom varchar(50);
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_prov varchar(2);

CREATE TABLE IF NOT EXISTS tabstat (tb_codstat varchar(3), PRIMARY KEY (tb_codstat));
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_codstat varchar(3);
ALTER TABLE tabstat ADD COLUMN IF NOT EXISTS tb_codpercf varchar(4);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr2 varchar(50);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_siglaric varchar(20);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_indir varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_citta varchar(255);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_opinc numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_servdeleted varchar(1);

CREATE TABLE IF NOT EXISTS acclead (codditt varchar(12), opcr_opnome varchar(50), opcr_codlead integer, PRIMARY KEY (codditt, opcr_opnome, opcr_codlead));
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_opnome varchar(50);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_codlead integer;
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acclead ADD COLUMN IF NOT EXISTS opcr_crmmod varchar(1);

CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(255), opcr_alopnome varchar(255), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_opnome varchar(255);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_alopnome varchar(255);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmmod varchar(1);

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12), opdi_opnome varchar(255), PRIMARY KEY (codditt, opdi_opnome));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_opnome varchar(255);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_abilit varchar(1);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_codcage integer;
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_crmvis varchar(1);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_crmmod varchar(1);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_amm varchar(1);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codagen integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codlead integer;

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_opnomeinc varchar(20);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codoppo integer;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codlead integer;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_opnomeinc varchar(50);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcrac integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codlead integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codtaco integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_dataprev timestamp;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_oraprev numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_dataes timestamp;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_status varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(255);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12), cap_codcrac integer, cap_opcrmincpr varchar(255), PRIMARY KEY (codditt, cap_codcrac, cap_opcrmincpr));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_codcrac integer;
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_opcrmincpr varchar(255);

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_codtaco integer;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_color integer;

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_siglaric varchar(20);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_indir varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citta varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codalt varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codroot varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesvar varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;

CREATE TABLE IF NOT EXISTS distbas (codditt varchar(12), db_coddb varchar(255), PRIMARY KEY (codditt, db_coddb));
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE distbas ADD COLUMN IF NOT EXISTS db_coddb varchar(255);

CREATE TABLE IF NOT EXISTS d7percip (codditt varchar(12), pe_7codperc numeric(18,6), PRIMARY KEY (codditt, pe_7codperc));
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7codperc numeric(18,6);
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7codanag integer;
ALTER TABLE d7percip ADD COLUMN IF NOT EXISTS pe_7conto integer;

CREATE TABLE IF NOT EXISTS anagen (ag_codanag integer, PRIMARY KEY (ag_codanag));
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_codanag integer;
ALTER TABLE anagen ADD COLUMN IF NOT EXISTS ag_descr1 varchar(255);

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_codcove integer;
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_descove text;
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_concove integer;

CREATE TABLE IF NOT EXISTS tabcovg (tb_codcovg integer, PRIMARY KEY (tb_codcovg));
ALTER TABLE tabcovg ADD COLUMN IF NOT EXISTS tb_codcovg integer;
ALTER TABLE tabcovg ADD COLUMN IF NOT EXISTS tb_descovg varchar(50);

CREATE TABLE IF NOT EXISTS eszoom (es_nome varchar(20), es_ditta varchar(12), es_opnome varchar(20), es_ruolo varchar(20), PRIMARY KEY (es_nome, es_ditta, es_opnome, es_ruolo));
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_nome varchar(20);
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_ditta varchar(12);
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_opnome varchar(20);
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_ruolo varchar(20);
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_escludi varchar(1);
ALTER TABLE eszoom ADD COLUMN IF NOT EXISTS es_cods text;

CREATE TABLE IF NOT EXISTS regedit (re_pc varchar(50), re_user varchar(50), re_profil varchar(50), re_software varchar(20), re_detail varchar(50), re_nomprop varchar(100), PRIMARY KEY (re_pc, re_user, re_profil, re_software, re_detail, re_nomprop));
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_pc varchar(50);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_user varchar(50);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_profil varchar(50);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_software varchar(20);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_detail varchar(50);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_nomprop varchar(100);
ALTER TABLE regedit ADD COLUMN IF NOT EXISTS re_valprop text;

CREATE TABLE IF NOT EXISTS reoffline (codditt varchar(12), ro_tipoinst varchar(1), PRIMARY KEY (codditt, ro_tipoinst));
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_tipoinst varchar(1);

CREATE TABLE IF NOT EXISTS surelaz (sur_relid integer, PRIMARY KEY (sur_relid));
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_relid integer;
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_opnome varchar(255);
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_opnome2 varchar(255);
ALTER TABLE surelaz ADD COLUMN IF NOT EXISTS sur_attiva varchar(1);

CREATE TABLE IF NOT EXISTS suliste (sul_codsuli integer, sul_relid integer, PRIMARY KEY (sul_codsuli, sul_relid));
ALTER TABLE suliste ADD COLUMN IF NOT EXISTS sul_codsuli integer;
ALTER TABLE suliste ADD COLUMN IF NOT EXISTS sul_relid integer;

CREATE TABLE IF NOT EXISTS tabsuli (tb_codsuli integer, PRIMARY KEY (tb_codsuli));
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_codsuli integer;
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_dessuli text;
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_listapriv varchar(1);
ALTER TABLE tabsuli ADD COLUMN IF NOT EXISTS tb_coperat varchar(255);

CREATE TABLE IF NOT EXISTS tabruaz (tb_codruaz varchar(50), PRIMARY KEY (tb_codruaz));
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_codruaz varchar(50);
ALTER TABLE tabruaz ADD COLUMN IF NOT EXISTS tb_desruaz text;

CREATE TABLE IF NOT EXISTS sudefault (spt_coperat varchar(255), PRIMARY KEY (spt_coperat));
ALTER TABLE sudefault ADD COLUMN IF NOT EXISTS spt_coperat varchar(255);

CREATE TABLE IF NOT EXISTS emails (em_id integer, PRIMARY KEY (em_id));
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_id integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_ogprogr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorsent timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipo varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_cartella varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsg text;

CREATE TABLE IF NOT EXISTS emaildes (emd_id integer, emd_opdest varchar(255), emd_tipodes varchar(255), PRIMARY KEY (emd_id, emd_opdest, emd_tipodes));
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_id integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_opdest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_tipodes varchar(255);

CREATE TABLE IF NOT EXISTS ruoli (ru_codruol varchar(20), PRIMARY KEY (ru_codruol));
ALTER TABLE ruoli ADD COLUMN IF NOT EXISTS ru_codruol varchar(20);
ALTER TABLE ruoli ADD COLUMN IF NOT EXISTS ru_gruppo integer;

CREATE TABLE IF NOT EXISTS tablsel (codditt varchar(12), tb_codlsel integer, PRIMARY KEY (codditt, tb_codlsel));
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_codlsel integer;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_deslsel text;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_dtcomp timestamp;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_opnomeinc varchar(255);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12), lse_codlsel integer, lse_conto integer, PRIMARY KEY (codditt, lse_codlsel, lse_conto));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto integer;

CREATE TABLE IF NOT EXISTS tablsar (codditt varchar(12), tb_codlsar integer, PRIMARY KEY (codditt, tb_codlsar));
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_codlsar integer;
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_deslsar varchar(50);
ALTER TABLE tablsar ADD COLUMN IF NOT EXISTS tb_dtcomp timestamp;

CREATE TABLE IF NOT EXISTS listsar (codditt varchar(12), lsa_codlsar integer, lsa_riga integer, PRIMARY KEY (codditt, lsa_codlsar, lsa_riga));
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codlsar integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_riga integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_fase integer;

CREATE TABLE IF NOT EXISTS sbslog ();
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_porta integer;
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_idsession integer;
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_ultagg timestamp;
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_profilo varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_device varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_devicename varchar(100);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_db varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_ditta varchar(12);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_user varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_evento varchar(10);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_child varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_actkey varchar(50);

CREATE TABLE IF NOT EXISTS conness (cn_pc varchar(50), PRIMARY KEY (cn_pc));
ALTER TABLE conness ADD COLUMN IF NOT EXISTS cn_pc varchar(50);
ALTER TABLE conness ADD COLUMN IF NOT EXISTS cn_gpscoord varchar(100);

CREATE TABLE IF NOT EXISTS ttkeys (instid integer, ke_codart varchar(50), ke_rigaa integer, PRIMARY KEY (instid, ke_codart, ke_rigaa));
ALTER TABLE ttkeys ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttkeys ADD COLUMN IF NOT EXISTS ke_codart varchar(50);
ALTER TABLE ttkeys ADD COLUMN IF NOT EXISTS ke_rigaa integer;

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12), ol_progr integer, ol_tipork varchar(255), PRIMARY KEY (codditt, ol_progr));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_tipork varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_progr integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codart varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_fase integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_unmis varchar(3);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_colli numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_ump varchar(3);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_quant numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_datcons timestamp;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_conto integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_magaz integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_magaz2 integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_commeca integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_prezzo numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont1 numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont2 numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont3 numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont4 numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont5 numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_scont6 numeric(18,6);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codmaga integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);

CREATE TABLE IF NOT EXISTS keyord (codditt varchar(12), ko_tipork varchar(255), ko_anno integer, ko_serie varchar(255), ko_numord integer, ko_riga integer, PRIMARY KEY (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga));
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_tipork varchar(255);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_anno integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_serie varchar(255);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_numord integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_riga integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_codart varchar(255);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_fase integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_magaz integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_datcons timestamp;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_ordin numeric(18,6);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_impeg numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
-- SQL Server ignores trailing blanks when it compares strings: the layout of a window is saved with
-- a blank document type (' ') and deleted with an empty one (''); blank-padded, they are one key.
ALTER TABLE uiconf ALTER COLUMN ui_tipodoc TYPE bpchar;
