-- 407 CLDMGMAGA (124 FRMMGMAGA): the stores table (tabmaga) and the columns it reads of the
-- tables its codes point to and of those that tell whether a store is in use.

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_flclavo varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_magconto integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_appscmin varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_datacs timestamp;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_progr integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_consmrp varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_magass integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_gescl varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_coddest integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_applotti varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codstab integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_gestubi varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dubicaz varchar(18);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_gestmat varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dmatric varchar(30);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_gestlot varchar(1);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dlottox varchar(50);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dubicst varchar(18);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dubicpr varchar(18);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dubicri varchar(18);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_dubicus varchar(18);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_webvis varchar(1);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(50);
CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12), tb_codstab integer);
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_desstab varchar(50);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz2 integer;
CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;
