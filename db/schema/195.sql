-- Part 195 (CLDMGANLO, the lots' analysis data): the lots (analotti), their quality schemes
-- (tabpqua, campqua with the fields, compqua with the fields' choices), the values of each lot
-- (vallotti) and the lot columns of the tables that hold a lot in use (DeleteAnalotti).

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12) NOT NULL, alo_codart varchar(50) NOT NULL, alo_lotto integer NOT NULL, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(50);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(50);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codpqua integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codlotx integer;

CREATE TABLE IF NOT EXISTS tabpqua (codditt varchar(12) NOT NULL, tb_codpqua integer NOT NULL, PRIMARY KEY (codditt, tb_codpqua));
ALTER TABLE tabpqua ADD COLUMN IF NOT EXISTS tb_codpqua integer;
ALTER TABLE tabpqua ADD COLUMN IF NOT EXISTS tb_despqua varchar(50);

CREATE TABLE IF NOT EXISTS tablotx (codditt varchar(12) NOT NULL, tb_codlotx integer NOT NULL, PRIMARY KEY (codditt, tb_codlotx));
ALTER TABLE tablotx ADD COLUMN IF NOT EXISTS tb_codlotx integer;
ALTER TABLE tablotx ADD COLUMN IF NOT EXISTS tb_deslotx varchar(50);

CREATE TABLE IF NOT EXISTS campqua (codditt varchar(12) NOT NULL, ct_codpqua integer NOT NULL, ct_ncampo integer NOT NULL, PRIMARY KEY (codditt, ct_codpqua, ct_ncampo));
ALTER TABLE campqua ADD COLUMN IF NOT EXISTS ct_codpqua integer;
ALTER TABLE campqua ADD COLUMN IF NOT EXISTS ct_ncampo integer;
ALTER TABLE campqua ADD COLUMN IF NOT EXISTS ct_tipcamp integer;
ALTER TABLE campqua ADD COLUMN IF NOT EXISTS ct_descamp varchar(50);

CREATE TABLE IF NOT EXISTS compqua (codditt varchar(12) NOT NULL, vt_codpqua integer NOT NULL, vt_ncampo integer NOT NULL, vt_item integer NOT NULL, PRIMARY KEY (codditt, vt_codpqua, vt_ncampo, vt_item));
ALTER TABLE compqua ADD COLUMN IF NOT EXISTS vt_codpqua integer;
ALTER TABLE compqua ADD COLUMN IF NOT EXISTS vt_ncampo integer;
ALTER TABLE compqua ADD COLUMN IF NOT EXISTS vt_item integer;
ALTER TABLE compqua ADD COLUMN IF NOT EXISTS vt_valore varchar(50);
ALTER TABLE compqua ADD COLUMN IF NOT EXISTS vt_desval varchar(50);

CREATE TABLE IF NOT EXISTS vallotti (codditt varchar(12) NOT NULL, alv_codart varchar(50) NOT NULL, alv_lotto integer NOT NULL, alv_ncampo integer NOT NULL, PRIMARY KEY (codditt, alv_codart, alv_lotto, alv_ncampo));
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_codart varchar(50);
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_lotto integer;
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_ncampo integer;
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_valdouble numeric(18,6);
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_valdata timestamp;
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_valtext varchar(255);
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_valcombo varchar(50);
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_tipcamp integer;
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_codpqua integer;
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_descamp varchar(50);
ALTER TABLE vallotti ADD COLUMN IF NOT EXISTS alv_desval varchar(50);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_lotto integer;

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_lotto integer;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_lotto integer;

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codart varchar(50);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_lotto integer;

CREATE TABLE IF NOT EXISTS lotcdef (codditt varchar(12));
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_codart varchar(50);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_lotto integer;

CREATE TABLE IF NOT EXISTS listsar (codditt varchar(12));
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codart varchar(50);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_lotto integer;

CREATE TABLE IF NOT EXISTS listprod (codditt varchar(12));
ALTER TABLE listprod ADD COLUMN IF NOT EXISTS lp_codart varchar(50);
ALTER TABLE listprod ADD COLUMN IF NOT EXISTS lp_lotto integer;

CREATE TABLE IF NOT EXISTS lotcdefo (codditt varchar(12));
ALTER TABLE lotcdefo ADD COLUMN IF NOT EXISTS ld_codart varchar(50);
ALTER TABLE lotcdefo ADD COLUMN IF NOT EXISTS ld_lotto integer;

CREATE TABLE IF NOT EXISTS lotcdeftc (codditt varchar(12));
ALTER TABLE lotcdeftc ADD COLUMN IF NOT EXISTS adt_codart varchar(50);
ALTER TABLE lotcdeftc ADD COLUMN IF NOT EXISTS adt_lotto integer;

CREATE TABLE IF NOT EXISTS lotcdeftco (codditt varchar(12));
ALTER TABLE lotcdeftco ADD COLUMN IF NOT EXISTS adt_codart varchar(50);
ALTER TABLE lotcdeftco ADD COLUMN IF NOT EXISTS adt_lotto integer;

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(50);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_lotto integer;
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_esist numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_qtalif numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vqtalif numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_giaini numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vgiaini numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_prenot numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_ordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_impeg numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vprenot numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vordin numeric(18,6);
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_vimpeg numeric(18,6);

CREATE TABLE IF NOT EXISTS lotcprotc (codditt varchar(12));
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_codart varchar(50);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_lotto integer;
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist01 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot01 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin01 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg01 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist02 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot02 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin02 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg02 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist03 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot03 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin03 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg03 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist04 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot04 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin04 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg04 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist05 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot05 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin05 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg05 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist06 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot06 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin06 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg06 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist07 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot07 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin07 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg07 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist08 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot08 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin08 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg08 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist09 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot09 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin09 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg09 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist10 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot10 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin10 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg10 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist11 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot11 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin11 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg11 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist12 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot12 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin12 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg12 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist13 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot13 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin13 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg13 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist14 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot14 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin14 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg14 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist15 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot15 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin15 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg15 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist16 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot16 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin16 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg16 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist17 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot17 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin17 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg17 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist18 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot18 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin18 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg18 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist19 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot19 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin19 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg19 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist20 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot20 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin20 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg20 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist21 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot21 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin21 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg21 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist22 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot22 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin22 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg22 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist23 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot23 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin23 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg23 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_esist24 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_prenot24 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_ordin24 numeric(18,6);
ALTER TABLE lotcprotc ADD COLUMN IF NOT EXISTS apt_impeg24 numeric(18,6);

CREATE TABLE IF NOT EXISTS mpallet (codditt varchar(12));
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_codart varchar(50);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_lotto integer;

CREATE TABLE IF NOT EXISTS movubic (codditt varchar(12));
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_codart varchar(50);
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_lotto integer;

CREATE TABLE IF NOT EXISTS movpic (codditt varchar(12));
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_codart varchar(50);
ALTER TABLE movpic ADD COLUMN IF NOT EXISTS mp_lotto integer;

CREATE TABLE IF NOT EXISTS movpac (codditt varchar(12));
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_codart varchar(50);
ALTER TABLE movpac ADD COLUMN IF NOT EXISTS mp_lotto integer;

CREATE TABLE IF NOT EXISTS movcom (codditt varchar(12));
ALTER TABLE movcom ADD COLUMN IF NOT EXISTS mc_codart varchar(50);
ALTER TABLE movcom ADD COLUMN IF NOT EXISTS mc_lotto integer;

CREATE TABLE IF NOT EXISTS allole (codditt varchar(12));
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_tipo varchar(1);
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_strcod varchar(50);
ALTER TABLE allole ADD COLUMN IF NOT EXISTS ao_lotto integer;
