-- The rows the start needs: one operator, one company and its database entry, the menu rows of
-- a few programs. The values follow db/settings (database sytavan on 127.0.0.1, user sytavan).
-- Idempotent: each row is written again over itself.

-- The operator admin / admin: enabled, password without expiry, of the administrators group
-- (OpGruppo 0), Italian (OpCodling 0), working on the database sytavan.
DELETE FROM operat WHERE opnome = 'admin';
INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opruolo, opcodling, oploginsql, oppasssql,
                    opgruppo, opsulimiti, opsumail, opsutipouser, opdescont, opdescont2)
VALUES ('admin', 'admin', 'S', '2099-12-31', 'sytavan', ' ', 0, ' ', ' ',
        0, 'N', ' ', 'N', 'Amministratore', ' ');

-- The database of the company, as CLD__MENU.AddNewDitt registers one (the connection in the
-- SQL Server form that the SQL Server stand-in reads).
DELETE FROM aziende WHERE azcodaz = 'sytavan';
INSERT INTO aziende (azcodaz, azdescr, azopgrup, azext, azdatatype, azconnect, azprefix, azsubdatatype,
                     az_adoprovider, az_adoconnect, az_rdsservername)
VALUES ('sytavan', 'SytaVan', 0, 'sytavan', 'Access',
        'ODBC;Driver={SQL Server};Server=127.0.0.1;Database=sytavan;UID=sytavan;PWD=sytavan;', NULL, 'SQLServer7',
        'SQLOLEDB', 'Data Source=127.0.0.1;Initial Catalog=sytavan;User ID=sytavan;Password=sytavan', NULL);

-- The company.
DELETE FROM tabanaz WHERE codditt = 'DEMO';
INSERT INTO tabanaz (codditt, tb_azrags1, tb_azrags2, tb_azcodpcon, tb_azpiva, tb_escomp, tb_azcap, tb_codattx)
VALUES ('DEMO', 'SytaVan demo', ' ', ' ', '01234567897', 2024, ' ', ' ');

-- The general settings row that CLD__MENU.LegModuli reads.
DELETE FROM tabinsg WHERE tb_codinsg = 1;
INSERT INTO tabinsg (tb_codinsg) VALUES (1);

-- The menu: Tabelle > Tabelle generali > three programs (MnProgr the assembly, MnParam the class;
-- MnLungdescr 2 a Windows program, 0 a menu heading; headings have MnProgr '.').
DELETE FROM menupop WHERE mnliv1 = 1;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (0, 1, 0, 0, 'Tabelle', '.', NULL, ' ', 'Tabelle', ' ', 0),
       (1, 1, 1, 0, 'Tabelle generali', '.', NULL, ' ', 'Tabelle generali', ' ', 0),
       (2, 1, 1, 1, 'Codici IVA', 'BN__CIVA', 'FRM__CIVA', ' ', 'Codici IVA', 'TABCIVA', 2),
       (2, 1, 1, 2, 'Condizioni di pagamento', 'BN__PAGA', 'FRM__PAGA', ' ', 'Condizioni di pagamento', 'TABPAGA', 2),
       (2, 1, 1, 3, 'Numeratori', 'BN__NUME', 'FRM__NUME', ' ', 'Numeratori', 'TABNUMA', 2);

-- Tabelle generali > Registro di Business (063 FRM__GREG, the settings registry: folders in regdir, properties in regprop).
DELETE FROM menupop WHERE mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 63;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 63, 'Registro di Business', 'BN__GREG', 'FRM__GREG', ' ', 'Registro di Business', 'REGPROP', 2);

-- 061 FRM__GACC (menu access) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 61;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 61, 'Accessi al menu', 'BN__GACC', 'FRM__GACC', ' ', 'Accessi al menu', ' ', 2);

-- 065 FRM__NUMG (guided numbering, tabnumg) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 65;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 65, 'Numerazioni guidate', 'BN__NUMG', 'FRM__NUMG', ' ', 'Numerazioni guidate', 'TABNUMG', 2);

-- 114 FRM__CPOS (POS) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 114;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 114, 'POS', 'BN__CPOS', 'FRM__CPOS', ' ', 'POS', 'TABCPOS', 2);

-- 068 FRM__SPAR (report setups: filters, grid and action queries on parstag) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 68;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 68, 'Stampe parametriche', 'BN__SPAR', 'FRM__SPAR', ' ', 'Stampe parametriche', 'PARSTAG', 2);

-- 163 FRM__CHGP (the operator changes his password, operat) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 163;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 163, 'Cambia password', 'BN__CHGP', 'FRM__CHGP', ' ', 'Cambia password', 'OPERAT', 2);

-- 059 FRM__CEDI (deleting a company's data, importing data from another company; tabanaz) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 59;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 59, 'Cancellazione/importazione dati ditta', 'BN__CEDI', 'FRM__CEDI', ' ', 'Cancellazione/importazione dati ditta', 'TABANAZ', 2);

-- 067 FRM__SPAF (predefined parametric prints: formats in parstaf/parstca, lines in ttstaf) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 67;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 67, 'Stampe parametriche predefinite', 'BN__SPAF', 'FRM__SPAF', ' ', 'Stampe parametriche predefinite', 'PARSTAF', 2);

-- 062 FRM__GESF (file manager: the folders of the program, CRM operators see their own) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 62;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 62, 'Gestione file', 'BN__GESF', 'FRM__GESF', ' ', 'Gestione file', ' ', 2);

-- 058 FRM__AEXT (extra-field definitions, tabaext) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 58;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 1, 58, 'Definizione estensioni', 'BN__AEXT', 'FRM__AEXT', ' ', 'Definizione estensioni', 'TABAEXT', 2);

-- Tabelle > Magazzino: the heading of the warehouse programs (as Tabelle generali).
DELETE FROM menupop WHERE mnlivello = 1 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (1, 1, 2, 0, 'Magazzino', '.', NULL, ' ', 'Magazzino', ' ', 0);
