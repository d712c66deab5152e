-- 062 FRM__GESF (file manager): the CRM operator (CLE__MENU.IsCrmUser) and his accesses
-- (CLE__MENU.GetAccCrm: the operators whose folders he sees, opcr_crmvis).
CREATE TABLE IF NOT EXISTS crmop (codditt varchar(12), cop_opnome varchar(255), PRIMARY KEY (codditt, cop_opnome));
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_amm varchar(1) DEFAULT 'N';
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_accvis varchar(1) DEFAULT 'S';
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_accmod varchar(1) DEFAULT 'S';
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_regvis varchar(1) DEFAULT 'S';
ALTER TABLE crmop ADD COLUMN IF NOT EXISTS cop_regmod varchar(1) DEFAULT 'S';
CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(255), opcr_alopnome varchar(255), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1) DEFAULT 'S';
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmmod varchar(1) DEFAULT 'S';
