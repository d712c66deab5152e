-- Part 493 (CLDREGNOR, the restocking of the shops, for 492 CLEREGNOR and 245 FRMREGNOR/FRMREDATI):
-- how a shop is restocked (tabstab.tb_tipoappr: F always from the supplier, T always from the head
-- office, blank either). The stock (artpro), articles (artico), warehouses (tabmaga), orders
-- (testord/movord) and numbering (tabnuma) come from the parts that name them first.
CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12) NOT NULL, tb_codstab integer NOT NULL, PRIMARY KEY (codditt, tb_codstab));
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_tipoappr varchar(1);
