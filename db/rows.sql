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

-- The company (tb_codanaz its code, by which FRMMGCMMA records the date of its last clean-up), its accounting data
-- (anaditac, which FRMCGLIQI, FRMCGAUTO and FRMTFSTTE read on opening or printing) and its accounting settings
-- (tabpecg code 1, FRMTFSTTE's bills accounts). The company's numbers that 002 CLD__CEDI.CopiaDatiTabanaz writes back
-- as bare text when FRM__CEDI imports its data into another company ("Tutti i dati") hold 0 (NULL gave 'tb_mascli_1 = ,').
DELETE FROM tabanaz WHERE codditt = 'DEMO';
INSERT INTO tabanaz (codditt, tb_codanaz, tb_azrags1, tb_azrags2, tb_azcodpcon, tb_azpiva, tb_escomp, tb_azcap, tb_codattx,
                     tb_mascli_1, tb_mascli_2, tb_mascli_3, tb_mascli_4, tb_mascli_5, tb_mascli_6, tb_mascli_7, tb_mascli_8,
                     tb_mascli_9, tb_mascli_10, tb_masfor_1, tb_masfor_2, tb_masfor_3, tb_masfor_4, tb_masfor_5, tb_masfor_6,
                     tb_masfor_7, tb_masfor_8, tb_masfor_9, tb_masfor_10, tb_mesech, tb_aztmacq_1, tb_aztmacq_2, tb_aztmacq_3,
                     tb_aztmacq_4, tb_aztmacq_5, tb_aztmacq_6, tb_aztmacq_7, tb_aztmacq_8, tb_aztmacq_9, tb_rgullg, tb_riullg,
                     tb_rgulel, tb_riulgm, tb_oratsw, tb_oravsw, tb_rgulrci, tb_rgulrcv, tb_natura, tb_subcdat, tb_azcodstud,
                     tb_azcodgrua, tb_pgullg, tb_escompp, tb_rgullgp, tb_riullgp, tb_pgullgp, tb_aznranid, tb_aznranrf,
                     tb_codstatos, tb_azcodabi, tb_azcodcab, tb_azcodcaf)
VALUES ('DEMO', 1, 'SytaVan demo', ' ', ' ', '01234567897', 2024, ' ', ' ',
        0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0, 0, 0, 0, 0,
        0, 0, 0, 0);
DELETE FROM anaditac WHERE codditt = 'DEMO';
INSERT INTO anaditac (codditt) VALUES ('DEMO');
DELETE FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1;
INSERT INTO tabpecg (codditt, tb_codpecg) VALUES ('DEMO', 1);

-- The general settings row that CLD__MENU.LegModuli reads.
DELETE FROM tabinsg WHERE tb_codinsg = 1;
INSERT INTO tabinsg (tb_codinsg) VALUES (1);

-- The procedure's table configuration (dalconf, handed to CLE__APP at the start): for each table the lookups and the
-- autocompletion of code fields ask for, its key (dl_campichiave), the key's type (dl_tipocampichiave, N number, S text)
-- and its description (dl_descampo); 'TAB' stands for the seven-letter tables tabxxxx (tb_codxxxx, tb_desxxxx).
DELETE FROM dalconf WHERE dl_nome IN ('ANAGRA', 'ARTICO', 'DISTBAS', 'LEADS', 'D7PERCIP', 'OPERAT', 'TABCOVE', 'TAB');
INSERT INTO dalconf (dl_nome, dl_nometab, dl_perditta, dl_prefisso, dl_campichiave, dl_tipocampichiave, dl_descampo, dl_db)
VALUES ('ANAGRA', 'anagra', 'S', 'an_', 'an_conto', 'N', 'an_descr1', 'AZI'),
       ('ARTICO', 'artico', 'S', 'ar_', 'ar_codart', 'S', 'ar_descr', 'AZI'),
       ('DISTBAS', 'distbas', 'S', 'db_', 'db_coddb', 'S', 'ar_descr', 'AZI'),
       ('LEADS', 'leads', 'S', 'le_', 'le_codlead', 'N', 'le_descr1', 'AZI'),
       ('D7PERCIP', 'd7percip', 'S', 'pe_', 'pe_7codperc', 'N', 'an_descr1', 'AZI'),
       ('OPERAT', 'operat', 'N', 'op', 'opnome', 'S', 'opdescont', 'PRC'),
       ('TABCOVE', 'tabcove', 'S', 'tb_', 'tb_codcove', 'N', 'tb_descove', 'AZI'),
       ('TAB', 'tab', 'S', 'tb_', 'tb_cod', 'N', 'tb_des', 'AZI');

-- The menu: Tabelle > Tabelle generali > three programs (MnProgr the assembly, MnParam the class;
-- MnLungdescr 2 a Windows program, 0 a menu heading; headings have MnProgr '.').
DELETE FROM menupop WHERE mnliv1 = 1;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (1, 1, 0, 0, 'Tabelle', '.', NULL, ' ', 'Tabelle', ' ', 0),
       (2, 1, 1, 0, 'Tabelle generali', '.', NULL, ' ', 'Tabelle generali', ' ', 0),
       (3, 1, 1, 1, 'Codici IVA', 'BN__CIVA', 'FRM__CIVA', ' ', 'Codici IVA', 'TABCIVA', 2),
       (3, 1, 1, 2, 'Condizioni di pagamento', 'BN__PAGA', 'FRM__PAGA', ' ', 'Condizioni di pagamento', 'TABPAGA', 2),
       (3, 1, 1, 3, 'Numeratori', 'BN__NUME', 'FRM__NUME', ' ', 'Numeratori', 'TABNUMA', 2);

-- Tabelle generali > Registro di Business (063 FRM__GREG, the settings registry: folders in regdir, properties in regprop).
DELETE FROM menupop WHERE mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 63;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 63, 'Registro di Business', 'BN__GREG', 'FRM__GREG', ' ', 'Registro di Business', 'REGPROP', 2);

-- 061 FRM__GACC (menu access) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 61;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 61, 'Accessi al menu', 'BN__GACC', 'FRM__GACC', ' ', 'Accessi al menu', ' ', 2);

-- 065 FRM__NUMG (guided numbering, tabnumg) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 65;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 65, 'Numerazioni guidate', 'BN__NUMG', 'FRM__NUMG', ' ', 'Numerazioni guidate', 'TABNUMG', 2);

-- 114 FRM__CPOS (POS) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 114;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 114, 'POS', 'BN__CPOS', 'FRM__CPOS', ' ', 'POS', 'TABCPOS', 2);

-- 068 FRM__SPAR (report setups: filters, grid and action queries on parstag) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 68;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 68, 'Stampe parametriche', 'BN__SPAR', 'FRM__SPAR', ' ', 'Stampe parametriche', 'PARSTAG', 2);

-- 163 FRM__CHGP (the operator changes his password, operat) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 163;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 163, 'Cambia password', 'BN__CHGP', 'FRM__CHGP', ' ', 'Cambia password', 'OPERAT', 2);

-- 059 FRM__CEDI (deleting a company's data, importing data from another company; tabanaz) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 59;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 59, 'Cancellazione/importazione dati ditta', 'BN__CEDI', 'FRM__CEDI', ' ', 'Cancellazione/importazione dati ditta', 'TABANAZ', 2);

-- 067 FRM__SPAF (predefined parametric prints: formats in parstaf/parstca, lines in ttstaf) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 67;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 67, 'Stampe parametriche predefinite', 'BN__SPAF', 'FRM__SPAF', ' ', 'Stampe parametriche predefinite', 'PARSTAF', 2);

-- 062 FRM__GESF (file manager: the folders of the program, CRM operators see their own) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 62;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 62, 'Gestione file', 'BN__GESF', 'FRM__GESF', ' ', 'Gestione file', ' ', 2);

-- 058 FRM__AEXT (extra-field definitions, tabaext) under Tabelle generali.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 1 AND mnliv3 = 58;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 1, 58, 'Definizione estensioni', 'BN__AEXT', 'FRM__AEXT', ' ', 'Definizione estensioni', 'TABAEXT', 2);

-- Tabelle > Magazzino: the heading of the warehouse programs (as Tabelle generali).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 2, 0, 'Magazzino', '.', NULL, ' ', 'Magazzino', ' ', 0);

-- 085 FRMMGGSAD / FRMMGGSAD_F (definitive article progressives by warehouse and phase / without phases, artdef) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (85, 86);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 85, 'Progressivi definitivi articolo/magazzino/fase', 'BNMGGSAD', 'FRMMGGSAD', ' ', 'Progressivi definitivi articolo/magazzino/fase', 'ARTDEF', 2),
       (3, 1, 2, 86, 'Progressivi definitivi articolo/magazzino', 'BNMGGSAD', 'FRMMGGSAD_F', ' ', 'Progressivi definitivi articolo/magazzino', 'ARTDEF', 2);

-- 133 FRMMGRCSM (minimum stock recalculation: articles/artmaga from movmag, work table ttartinvf) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 133;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 133, 'Ricalcolo scorta minima', 'BNMGRCSM', 'FRMMGRCSM', ' ', 'Ricalcolo scorta minima', 'TTARTINVF', 2);

-- 116 FRMMGGSAL (the LIFO history of an article and phase by year, artlif) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 116;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 116, 'Storico LIFO', 'BNMGGSAL', 'FRMMGGSAL', ' ', 'Storico LIFO', 'ARTLIF', 2);

-- 101 FRMMGELAR / FRMMGELAR_F (bulk price list run: new list prices from a list or cost, listini) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (101, 102);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 101, 'Elaborazione listini', 'BNMGELAR', 'FRMMGELAR', ' ', 'Elaborazione listini', 'LISTINI', 2),
       (3, 1, 2, 102, 'Elaborazione listini (tipo elaborazione)', 'BNMGELAR', 'FRMMGELAR_F', ' ', 'Elaborazione listini (tipo elaborazione)', 'LISTINI', 2);

-- 161 FRMMGPEAC / FRMMGPEAC_F (the purchase settings of the company: reasons, VAT codes, document types, accounts; tabpeac) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (161, 425);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 161, 'Personalizzazione acquisti', 'BNMGPEAC', 'FRMMGPEAC', ' ', 'Personalizzazione acquisti', 'TABPEAC', 2),
       (3, 1, 2, 425, 'Personalizzazione acquisti (ridotta)', 'BNMGPEAC', 'FRMMGPEAC_F', ' ', 'Personalizzazione acquisti (ridotta)', 'TABPEAC', 2);

-- 118 FRMMGRCAP (the rebuild of the warehouse progressives artpro from artdef and movmag, keymag again) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 118;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 118, 'Ricostruzione progressivi di magazzino', 'BNMGRCAP', 'FRMMGRCAP', ' ', 'Ricostruzione progressivi di magazzino', 'ARTPRO', 2);

-- 073 FRMMGETTE / FRMMGETTE_F (label print of articles, lists and documents: work tables ttstmats/ttstmatr, layouts Rpt/BSMGETT*.RPT) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (73, 473);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 73, 'Stampa etichette', 'BNMGETTE', 'FRMMGETTE', ' ', 'Stampa etichette', 'TTSTMATS', 2),
       (3, 1, 2, 473, 'Stampa etichette (FRMMGETTE_F)', 'BNMGETTE', 'FRMMGETTE_F', ' ', 'Stampa etichette (FRMMGETTE_F)', 'TTSTMATS', 2);

-- Tabelle > Retail: the heading of the retail programs (as Tabelle generali).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 3, 0, 'Retail', '.', NULL, ' ', 'Retail', ' ', 0);

-- 135 FRMRETIPT (card types, tabrett) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 135;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 135, 'Tipi tessera', 'BNRETIPT', 'FRMRETIPT', ' ', 'Tipi tessera', 'TABRETT', 2);

-- 124 FRMMGMAGA (stores: warehouses, depots, subcontractors; tabmaga) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 124;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 124, 'Magazzini/depositi/terzisti', 'BNMGMAGA', 'FRMMGMAGA', ' ', 'Magazzini/depositi/terzisti', 'TABMAGA', 2);

-- 227 FRMMGCMMA / FRMMGCMMA_F (cleanup of warehouse documents and pick notes up to a date; testmag, testprb) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (227, 435);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 227, 'Cancellazione movimenti di magazzino', 'BNMGCMMA', 'FRMMGCMMA', ' ', 'Cancellazione movimenti di magazzino', 'TESTMAG', 2),
       (3, 1, 2, 435, 'Cancellazione movimenti di magazzino (solo documenti)', 'BNMGCMMA', 'FRMMGCMMA_F', ' ', 'Cancellazione movimenti di magazzino (solo documenti)', 'TESTMAG', 2);

-- 138 FRMMGPROM (article promotions, tabtpro; their articles artprom in the dialog FRMMGARPR) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 138;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 138, 'Promozioni articoli', 'BNMGPROM', 'FRMMGPROM', ' ', 'Promozioni articoli', 'TABTPRO', 2);

-- 196 FRMREMOVG (the movements of a gift card, movgift) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 196;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 196, 'Movimenti gift card', 'BNREMOVG', 'FRMREMOVG', ' ', 'Movimenti gift card', 'MOVGIFT', 2);

-- 240 FRMMGVQTA (bulk change of particular article fields: quantity/price multiplier, commission, lot, serial number and location management; artico) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 240;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 240, 'Variazione campi particolari articoli', 'BNMGVQTA', 'FRMMGVQTA', ' ', 'Variazione campi particolari articoli', 'ARTICO', 2);

-- 121 FRMRESTOR (purchase history of a customer at the shops; movmag, testmag) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 121;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 121, 'Storico acquisti', 'BNRESTOR', 'FRMRESTOR', ' ', 'Storico acquisti', 'TESTMAG', 2);

-- 200 FRMMGGSAY / FRMMGGSAY_F (definitive article progressives over all warehouses by phase / without phases, artdefx) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (200, 436);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 200, 'Progressivi definitivi articolo/fase', 'BNMGGSAY', 'FRMMGGSAY', ' ', 'Progressivi definitivi articolo/fase', 'ARTDEFX', 2),
       (3, 1, 2, 436, 'Progressivi definitivi articolo', 'BNMGGSAY', 'FRMMGGSAY_F', ' ', 'Progressivi definitivi articolo', 'ARTDEFX', 2);

-- 171 FRMMGANLO (lot register: analotti, quality values in vallotti) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 171;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 171, 'Anagrafica lotti', 'BNMGANLO', 'FRMMGANLO', ' ', 'Anagrafica lotti', 'ANALOTTI', 2);

-- 149 FRMRECHIC (the cash closings of the point of sale: rechiusc, rechiuscd; its dialogs FRMREAPRC and FRMRECIVA) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 149;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 149, 'Chiusure di cassa', 'BNRECHIC', 'FRMRECHIC', ' ', 'Chiusure di cassa', 'RECHIUSC', 2);

-- 245 FRMREGNOR (the restocking of the shops: artpro, movmag; it writes the orders testord/movord through its dialog FRMREDATI) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 245;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 245, 'Riassortimento negozi', 'BNREGNOR', 'FRMREGNOR', ' ', 'Riassortimento negozi', 'ARTPRO', 2);

-- 098 FRMRECLIE (the retail customers: anagra, destdiv; its dialogs FRMRENUOV, FRMRESTRU, FRMRESPRO and 482 FRM__DESG) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 98;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 98, 'Clienti retail', 'BNRECLIE', 'FRMRECLIE', ' ', 'Clienti retail', 'ANAGRA', 2);

-- 201 FRMREGSRE (the point of sale: the order tickets testcom/movcom, the documents testmag/movmag and the cash movements movcassa; its dialogs FRMREAPRI, FRMREARTI, FRMREDETP, FRMREDTSC, FRMREGIFT, FRMREIMPE, FRMREINRE, FRMREMNOM, FRMRESTCO, FRMRESTRU, FRMRETESS, FRMRETOTA, FRMREWARN) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 201;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 201, 'Gestione punti vendita', 'BNREGSRE', 'FRMREGSRE', ' ', 'Gestione punti vendita', 'TESTCOM', 2);

-- 175 FRMMGSCHC / FRMMGSCHC_F (the customer/supplier cards: stock movements by account and article, keymag with movmag; its grid FRMMGGRCF) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 IN (175, 470);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 175, 'Schede clienti/fornitori', 'BNMGSCHC', 'FRMMGSCHC', ' ', 'Schede clienti/fornitori', 'KEYMAG', 2),
       (3, 1, 2, 470, 'Schede clienti/fornitori (senza filtri estesi)', 'BNMGSCHC', 'FRMMGSCHC_F', ' ', 'Schede clienti/fornitori (senza filtri estesi)', 'KEYMAG', 2);

-- 206 FRMREPUCA (the cash points of the point of sale: tabrepc; its dialog of the payment methods FRMREFILP, repcpaga) under Retail.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 3 AND mnliv3 = 206;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 3, 206, 'Punti cassa', 'BNREPUCA', 'FRMREPUCA', ' ', 'Punti cassa', 'TABREPC', 2);

-- Tabelle > Produzione: the heading of the production programs (as Magazzino).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 4 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 4, 0, 'Produzione', '.', NULL, ' ', 'Produzione', ' ', 0);

-- 126 FRMDBNMRP (the MRP navigation: how supplies are used and requirements met, ttallmrp; the flow drawn with NTSXXNODO) under Produzione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 4 AND mnliv3 = 126;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 4, 126, 'Navigazione MRP', 'BNDBNMRP', 'FRMDBNMRP', ' ', 'Navigazione MRP', 'TTALLMRP', 2);

-- 136 FRMDBSTDB (the standard cost of the bills of materials: explosion into ttstdb, print, grid FRMDBGRDB, sizes FRMDBDQTA; on 187 CLEDBSTDB, 657 CLEDBTRDB) under Produzione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 4 AND mnliv3 = 136;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 4, 136, 'Costo standard distinta base', 'BNDBSTDB', 'FRMDBSTDB', ' ', 'Costo standard distinta base', 'TTSTDB', 2);

-- 191 FRMDBAVEX (the production progress: operators start, suspend, complete and post the phases of production orders, avlavp; its dialogs FRMDBSECO, FRMDBTTA1, FRMSEBOLL and 667 FRMDBATLV; on 077 CLEDBAVEX / 100 CLEDBAVST, 255 CLDDBAVEX / 203 CLDDBAVST) under Produzione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 4 AND mnliv3 = 191;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 4, 191, 'Avanzamento produzione', 'BNDBAVEX', 'FRMDBAVEX', ' ', 'Avanzamento produzione', 'AVLAVP', 2);

-- Tabelle > Vendite: the heading of the sales programs (as Magazzino).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 5, 0, 'Vendite', '.', NULL, ' ', 'Vendite', ' ', 0);

-- 075 FRMVEBANC / FRMVEBANC_F (the banks, tabbanc; their dialogs FRMTECOBA, conditions by causale, condban, and 530 FRMTETASS, rates, tassi) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 IN (75, 475);
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 75, 'Banche', 'BNVEBANC', 'FRMVEBANC', ' ', 'Banche', 'TABBANC', 2),
       (3, 1, 5, 475, 'Banche (scheda ridotta)', 'BNVEBANC', 'FRMVEBANC_F', ' ', 'Banche (scheda ridotta)', 'TABBANC', 2);

-- 193 FRMORCAOR_F (the purge of evaded orders and of quotes, testord and the tables tied to it, on 542 CLEORCAOR / 032 CLDORCAOR) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 193;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 193, 'Cancellazione ordini evasi', 'BNORCAOR', 'FRMORCAOR_F', ' ', 'Cancellazione ordini evasi', 'TESTORD', 2);

-- 089 FRMVEBOTR (the stamp duty settings, tabbotr, with the registry options of the duty calculation) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 89;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 89, 'Bolli', 'BNVEBOTR', 'FRMVEBOTR', ' ', 'Bolli', 'TABBOTR', 2);

-- 182 FRMVESTCO (the overpack labels print: the work table ttstco of issued delivery notes, immediate invoices or customer orders, report BSVESTCO.RPT) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 182;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 182, 'Stampa etichette sovracollo', 'BNVESTCO', 'FRMVESTCO', ' ', 'Stampa etichette sovracollo', 'TTSTCO', 2);

-- 153 FRMECCRDB (the transit database for the e-commerce: creates it, its views and tables, upgrades its version; on 166 CLEECCRDB / 565 CLDECCRDB) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 153;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 153, 'Database di transito e-commerce', 'BNECCRDB', 'FRMECCRDB', ' ', 'Database di transito e-commerce', ' ', 2);

-- 141 FRMVEBOLL (the sales documents: delivery notes, invoices, credit notes ... on testmag/movmag, 141 CLEVEBOLL / CLDVEBOLL on 500 CLEMGDOCU) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 141;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 141, 'Documenti di vendita', 'BNVEBOLL', 'FRMVEBOLL', ' ', 'Documenti di vendita', 'TESTMAG', 2);

-- 074 FRMORGSOR (the orders: customer commitments, supplier orders, quotations ... on testord/movord, 585 CLEORGSOR / 586 CLDORGSOR on 500 CLEMGDOCU) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 74;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 74, 'Gestione ordini/impegni', 'BNORGSOR', 'FRMORGSOR', ' ', 'Gestione ordini/impegni', 'TESTORD', 2);

-- 148 FRMVEPNSX (the accruals of the delivery notes not yet invoiced: journal entries, prinot pn_flstanz, with their reversals; on 516 CLEVEPNSX / 172 CLDVEPNFA) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 148;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 148, 'Stanziamenti fatture da emettere/ricevere', 'BNVEPNSX', 'FRMVEPNSX', ' ', 'Stanziamenti fatture da emettere/ricevere', 'PRINOT', 2);

-- Tabelle > Contabilità: the heading of the accounting programs (as Vendite).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 6, 0, 'Contabilità', '.', NULL, ' ', 'Contabilità', ' ', 0);

-- 192 FRMCGSCAD (the due dates, scaden: edit, split, join, set-off, bills; its dialog FRMCGVIAS, the cheque; on 162 CLECGSCAD / 590 CLDCGSCAD, 591 CLECGGNEF) under Contabilità.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 192;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 6, 192, 'Gestione scadenziario', 'BNCGSCAD', 'FRMCGSCAD', ' ', 'Gestione scadenziario', 'SCADEN', 2);

-- 220 FRMCGLIQI (the periodic VAT settlement and its print: liqiva, tablipe; its dialog FRMCGLIQ3, the payment and credit data; on 223 CLECGLIQI / 015 CLDCGLIQI) under Contabilità.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 220;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 6, 220, 'Liquidazione IVA', 'BNCGLIQI', 'FRMCGLIQI', ' ', 'Liquidazione IVA', 'TABLIPE', 2);

-- Tabelle > Progetti: the heading of the Progetti programs (as Vendite).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 7 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 7, 0, 'Progetti', '.', NULL, ' ', 'Progetti', ' ', 0);

-- 102 FRMPMAVUT (Avanzamento attività) under Progetti.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 7 AND mnliv3 = 102;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 7, 102, 'Avanzamento attività', 'BNPMAVUT', 'FRMPMAVUT', ' ', 'Avanzamento attività', 'PRIANA', 2);

-- 211 FRMPRCAGE (the agents, tabcage, with their commission rules, perprov, in the control 668 NTSXXPROV; its variant FRMPRCAGE_F; on 665 CLEPRCAGE / 666 CLDPRCAGE) under Progetti.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 7 AND mnliv3 = 211;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 7, 211, 'Agenti e provvigioni', 'BNPRCAGE', 'FRMPRCAGE', ' ', 'Agenti e provvigioni', 'TABCAGE', 2);

-- 097 FRMCGAUTO (the authorisation batches of due dates, scaden sc_fldis/sc_anndist/sc_numdist, and their bank files; its dialog 594 FRMCGSED3; on 592 CLECGAUTO / 593 CLDCGAUTO) under Contabilità.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 97;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 6, 97, 'Autorizzazione scadenze', 'BNCGAUTO', 'FRMCGAUTO', ' ', 'Autorizzazione scadenze', 'SCADEN', 2);

-- 158 FRMPAPNPA (the posting to the journal of the professional-billing documents, testmag tm_tipork 1-6 -> prinot; on 515 CLEVEPNFA / 172 CLDVEPNFA) under Contabilità.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 158;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 6, 158, 'Contabilizzazione parcelle', 'BNPAPNPA', 'FRMPAPNPA', ' ', 'Contabilizzazione parcelle', 'PRINOT', 2);

-- Tabelle > Controllo di gestione: the heading of the service contracts programs (as Vendite).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 8, 0, 'Controllo di gestione', '.', NULL, ' ', 'Controllo di gestione', ' ', 0);

-- 084 FRMCSGSCO (the service contracts, nncontras with their renewals nnrinnovi and rows nnmovctra; its dialogs FRMCSSECO, the contract number, and FRMCSVAMA, the bulk change; on 137 CLECSGSCO / 020 CLDCSGSCO) under Controllo di gestione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 84;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 8, 84, 'Contratti di assistenza', 'BNCSGSCO', 'FRMCSGSCO', ' ', 'Contratti di assistenza', 'NNCONTRAS', 2);

-- 109 FRMRMSIUB (Situazione ubicazioni) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 109;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 109, 'Situazione ubicazioni', 'BNRMSIUB', 'FRMRMSIUB', ' ', 'Situazione ubicazioni', 'ANAUBIC', 2);

-- 160 FRMRMMOVI (Movimenti tra ubicazioni) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 160;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 160, 'Movimenti tra ubicazioni', 'BNRMMOVI', 'FRMRMMOVI', ' ', 'Movimenti tra ubicazioni', 'MOVUBIC', 2);

-- 129 FRMPRCAPR (C#, the deletion of the agents' commissions up to a date, provvig; on 620 CLEPRCAPR / 621 CLDPRCAPR) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 129;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 129, 'Cancellazione provvigioni', 'BNPRCAPR', 'FRMPRCAPR', ' ', 'Cancellazione provvigioni', 'PROVVIG', 2);

-- 244 FRMPRSCPR (the agents' discount/commission schemes, twelve discount ranges each, tabscpr; on 645 CLEPRSCPR) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 244;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 244, 'Relazioni sconti/provvigioni', 'BNPRSCPR', 'FRMPRSCPR', ' ', 'Relazioni sconti/provvigioni', 'TABSCPR', 2);

-- Tabelle > CRM: the heading of the CRM programs (as Vendite).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 9 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 9, 0, 'CRM', '.', NULL, ' ', 'CRM', ' ', 0);

-- 096 FRMCRCRAC (the CRM activities, cract with their involved operators cractopp; on 086 CLECRCRAC / 122 CLDCRCRAC, mail through 044 CLE__SEND) under CRM.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 9 AND mnliv3 = 96;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 9, 96, 'Attività CRM', 'BNCRCRAC', 'FRMCRCRAC', ' ', 'Attività CRM', 'CRACT', 2);

-- Tabelle > Tesoreria: the heading of the treasury (TF) programs (as Vendite).
DELETE FROM menupop WHERE mnlivello = 2 AND mnliv1 = 1 AND mnliv2 = 10 AND mnliv3 = 0;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (2, 1, 10, 0, 'Tesoreria', '.', NULL, ' ', 'Tesoreria', ' ', 0);

-- 252 FRMTFSTTE (the treasury statistics: bank balances, bank work, unpaid, net position, cash flow, work table ttsttfte; grid FRMTFSTGR; on 221 CLETFSTTE / 081 CLDTFSTTE) under Tesoreria.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 10 AND mnliv3 = 252;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 10, 252, 'Statistiche tesoreria', 'BNTFSTTE', 'FRMTFSTTE', ' ', 'Statistiche tesoreria', 'TTSTTFTE', 2);

-- 180 FRMRMINVE (Liste di inventario: stock-count lists) under Magazzino.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 2 AND mnliv3 = 180;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 2, 180, 'Liste di inventario', 'BNRMINVE', 'FRMRMINVE', ' ', 'Liste di inventario', 'LISTSAR', 2);

-- 231 FRMTEBUVE (the sales budget, budven, with its selection FRMTESEBV and the article and payment details FRMTEBUVD/FRMTEBUVP, budvend/budvenp; on 676 CLETEBUVE / 675 CLDTEBUVE) under Vendite.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 5 AND mnliv3 = 231;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 5, 231, 'Budget vendite', 'BNTEBUVE', 'FRMTEBUVE', ' ', 'Budget vendite', 'BUDVEN', 2);

-- 072 FRMCSSTAA (the service statistics: calls, their activities and spare parts, serial numbers and contracts, with the result grids FRMCSGRA1-9, FRMCSGR10/11, the details FRMCSDET1-3 and the lead FRMCSDALE; on 650 CLECSSTAA / 651 CLDCSSTAA) under Controllo di gestione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 72;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 8, 72, 'Statistiche assistenza', 'BNCSSTAA', 'FRMCSSTAA', ' ', 'Statistiche assistenza', 'MOVMAG', 2);

-- 207 FRMICSDAT (the Intrastat movements, intrac, of a presentation period; its dialog FRMICSEDA picks side and period; on 662 CLEICSDAT / 663 CLDICSDAT) under Contabilità.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 6 AND mnliv3 = 207;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 6, 207, 'Movimenti Intrastat', 'BNICSDAT', 'FRMICSDAT', ' ', 'Movimenti Intrastat', 'INTRAC', 2);

-- 241 FRMCXBUDG (the budgets of the management control: a budget schema caschebut/caschebud filled per entity and month in cabudget; its dialogs FRMCXSESC, FRMCXNUBU, FRMCXNUAL, FRMCXSUDD, FRMCXCOLL; on 671 CLECXBUDG / 670 CLDCXBUDG) under Controllo di gestione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 241;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 8, 241, 'Budget controllo di gestione', 'BNCXBUDG', 'FRMCXBUDG', ' ', 'Budget controllo di gestione', 'CABUDGET', 2);

-- 152 FRMCPIMCO (the set-up of the product configurators: artconf and the tree of their caselle, casellx; its dialogs FRMCPSE2P, FRMCPDACO, FRMCPIMPO, FRMCPALLI, FRMCPLINC, FRMCPLISC; on 660 CLECPIMCO / 661 CLDCPIMCO) under Controllo di gestione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 152;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 8, 152, 'Configuratore di prodotto', 'BNCPIMCO', 'FRMCPIMCO', ' ', 'Configuratore di prodotto', 'ARTCONF', 2);

-- 183 FRMCSICHI (the service call entry: a call, nnchiam, made, saved, opened again through its selection FRMCSSELC and deleted; on 678 CLECSICHI / 677 CLDCSICHI) under Controllo di gestione.
DELETE FROM menupop WHERE mnlivello = 3 AND mnliv1 = 1 AND mnliv2 = 8 AND mnliv3 = 183;
INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mncodstringa, mncaption, mnnomtabella, mnlungdescr)
VALUES (3, 1, 8, 183, 'Inserimento chiamate', 'BNCSICHI', 'FRMCSICHI', ' ', 'Inserimento chiamate', 'NNCHIAM', 2);
-- The call type 9999, with which the entry makes its calls (its window does not open without it).
DELETE FROM tabtchi WHERE codditt = 'DEMO' AND tb_codtchi = 9999;
INSERT INTO tabtchi (codditt, tb_codtchi, tb_destchi) VALUES ('DEMO', 9999, 'Chiamata da verificare');

-- ordertbl: the company's tables (a codditt column, in the primary key where there is one), in the order in which
-- 059 FRM__CEDI's import of all data ("Tutti i dati", 038 CLE__CEDI.Importa) copies them, and clears them backwards:
-- a table before those whose key extends its key (anagra before destdiv, testmag before movmag), tables with no key
-- last. The work tables (tt...) are ot_istmp 'S': the import leaves them, the deletion of "tabelle temporanee" empties them.
DELETE FROM ordertbl;
INSERT INTO ordertbl (ot_order, ot_nometab, ot_perditta, ot_istmp)
SELECT ROW_NUMBER() OVER (ORDER BY COALESCE(k.nchiave, 99), t.table_name), t.table_name, 'S', CASE WHEN t.table_name LIKE 'tt%' THEN 'S' ELSE 'N' END
  FROM information_schema.tables t
  LEFT JOIN (SELECT u.table_name, COUNT(*) AS nchiave, BOOL_OR(u.column_name = 'codditt') AS bditta
               FROM information_schema.table_constraints c
              INNER JOIN information_schema.key_column_usage u ON u.constraint_schema = c.constraint_schema AND u.constraint_name = c.constraint_name
              WHERE c.table_schema = current_schema() AND c.constraint_type = 'PRIMARY KEY'
              GROUP BY u.table_name) k ON k.table_name = t.table_name
 WHERE t.table_schema = current_schema() AND t.table_type = 'BASE TABLE' AND COALESCE(k.bditta, TRUE)
   AND EXISTS (SELECT 1 FROM information_schema.columns c WHERE c.table_schema = t.table_schema AND c.table_name = t.table_name AND c.column_name = 'codditt');
