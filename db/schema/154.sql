-- Part 154 (CLDCXRIBA): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);

CREATE TABLE IF NOT EXISTS busvw_priana2 (codditt varchar(12));
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_codart varchar(255);
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_codcena integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_codcfam varchar(255);
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_codcli integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_coddicv varchar(255);
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_coddivi integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_codstab integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_commeca integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_conto integer;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_datini timestamp;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_datreg timestamp;
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_escomp numeric(18,6);
ALTER TABLE busvw_priana2 ADD COLUMN IF NOT EXISTS pa2_fase numeric(18,6);

CREATE TABLE IF NOT EXISTS cabudget (codditt varchar(12));
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_anno integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codart varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codcena integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codcfam varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codcli integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_coddica varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_coddicv varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_coddivi integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_coddriv varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codgrua integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codstab integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codtcdc integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_commeca integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_dtoracalrc timestamp;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_dtoracalrp timestamp;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_escomp numeric(18,6);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_escompg integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_fase integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_mese integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_qta numeric(18,6);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_rev integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_riga integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_tipork varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_tipovoc varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_val numeric(18,6);

CREATE TABLE IF NOT EXISTS cacoefcdc (codditt varchar(12));
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_anno numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_budcons varchar(255);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_codcena numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_coddriv varchar(255);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_codgrua numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_darib numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_escomp numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_escompg numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_importo numeric(18,2);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_mese numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okarti varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okcfam varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okcli varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okcomm varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okdivi varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_okstab varchar(1);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_progr numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_qta numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_rev numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_tipork varchar(255);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS coe_ttipcena varchar(255);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pa2_codcena integer;
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pa2_escomp numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pac_datini timestamp;
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pac_importo numeric(18,2);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pac_quant numeric(18,6);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pb_coddriv varchar(255);
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pb_codgrua integer;
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pb_escompg integer;
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pb_rev integer;
ALTER TABLE cacoefcdc ADD COLUMN IF NOT EXISTS pb_tipork varchar(255);

CREATE TABLE IF NOT EXISTS calinkpcon (pbc_coddica varchar(255));
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_codgrua numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_codpcca varchar(255);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_codtcdc numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_contoca numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_escompg numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_rev numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_riga numeric(18,6);
ALTER TABLE calinkpcon ADD COLUMN IF NOT EXISTS pbc_tipork varchar(255);

CREATE TABLE IF NOT EXISTS capesidr (codditt varchar(12));
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_anno numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_budcons varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codart varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codcena numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codcenaori numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codcfam varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codcli numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_coddica varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_coddicv varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_coddivi numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codgrua numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codstab numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_codtcdc numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_commeca numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_escomp numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_escompg numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_fase numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_mese numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_progr numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_qtarip numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_rev numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_riga numeric(18,6);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_tipork varchar(255);
ALTER TABLE capesidr ADD COLUMN IF NOT EXISTS pd_valrip numeric(18,6);

CREATE TABLE IF NOT EXISTS carevis (rev_codgrua numeric(18,6));
ALTER TABLE carevis ADD COLUMN IF NOT EXISTS rev_escompg numeric(18,6);
ALTER TABLE carevis ADD COLUMN IF NOT EXISTS rev_rev numeric(18,6);

CREATE TABLE IF NOT EXISTS caschebud (pb_coddica varchar(255));
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_coddriv varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_codgrua integer;
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_codscbg varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_codtcdc integer;
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_codvoca varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_darave varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_escompg integer;
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_ordin numeric(18,6);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_rev integer;
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_riga integer;
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_tipoconsu varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_tipork varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_tipovoc varchar(255);

CREATE TABLE IF NOT EXISTS caschebur (pbr_coddica varchar(255));
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_coddriv varchar(255);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_codgrua numeric(18,6);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_codtcdc numeric(18,6);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_escompg numeric(18,6);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_rev numeric(18,6);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_riga numeric(18,6);
ALTER TABLE caschebur ADD COLUMN IF NOT EXISTS pbr_tipork varchar(255);

CREATE TABLE IF NOT EXISTS cenamesi (codditt varchar(12));
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_anno numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_codcena numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_codcfam varchar(255);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_coddivi numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_codgrua numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_codstab numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_commeca numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_escompg numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_mese numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_naltro numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_nmq numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_nteste numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_rev numeric(18,6);
ALTER TABLE cenamesi ADD COLUMN IF NOT EXISTS cen_tipork varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_coddica varchar(255);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_coddicv varchar(255);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_codtcdc numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodgrua numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcca varchar(255);

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_coddicv varchar(255);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codtcdc integer;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_coddicv varchar(255);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_codtcdc integer;

CREATE TABLE IF NOT EXISTS tabdivi (codditt varchar(12), tb_coddivi integer, PRIMARY KEY (codditt, tb_coddivi));
ALTER TABLE tabdivi ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabdivi ADD COLUMN IF NOT EXISTS tb_coddicv varchar(255);
ALTER TABLE tabdivi ADD COLUMN IF NOT EXISTS tb_codtcdc integer;

CREATE TABLE IF NOT EXISTS tabdriv (tb_coddriv varchar(255), PRIMARY KEY (tb_coddriv));
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_codscbg varchar(255);
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_codvoca varchar(255);
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_qtaval varchar(1);
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_tipodrv varchar(1);
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_unmis varchar(3);

CREATE TABLE IF NOT EXISTS tabesco (codditt varchar(12), tb_codesco integer, PRIMARY KEY (codditt, tb_codesco));
ALTER TABLE tabesco ADD COLUMN IF NOT EXISTS tb_codescg numeric(18,6);

CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12), tb_codstab integer, PRIMARY KEY (codditt, tb_codstab));
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_coddicv varchar(255);
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_codtcdc integer;

CREATE TABLE IF NOT EXISTS tabtcdc (tb_codtcdc integer, PRIMARY KEY (tb_codtcdc));
ALTER TABLE tabtcdc ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);
ALTER TABLE tabtcdc ADD COLUMN IF NOT EXISTS tb_ttipcena varchar(255);
