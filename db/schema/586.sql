-- Part 586 (CLDORGSOR, the orders' data class) and 585 (CLEORGSOR, the orders entity on CLEMGDOCU): the columns of
-- the order's head (testord, TESTA et_ <- td_, td_numord/td_datord as et_numdoc/et_datdoc) and rows (movord, CORPO
-- ec_ <- mo_) that the entity and its callers (051 CLECRGNIC, 107 CLETVTRAS) write and the tables lack: the totals
-- by VAT code and of the order (CLEMGDOCU.CalcolaTotali), expenses, stamp duty, the offer's organisation code,
-- and the line of the quotation a row comes from.
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totmerce numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totdoc numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponib_8 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imposta_8 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_speinc numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_spetra numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_bolli numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_organig integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqriga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqsalcon varchar(1);
-- An order's contracts (refites) and the date and hour of its promotions, that the contracts tab of FRMORGSOR
-- binds (testa.et_codtes..6, et_datpromo, et_orpromo) and CLEMGDOCU.CaricaContrattiCliente fills.
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes2 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes3 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes4 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes5 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codtes6 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datpromo timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_orpromo numeric(18,6);
-- The instalments of an order (testa.et_tippaga_n, et_datsca_n, et_impsca_n, et_impscav_n, n 1..8), that FRMORDTSC shows and
-- CLEORGSOR.ApriScadenze computes as a document's (CLEMGDOCU.CalcolaScadenzeStandard), with the totals in currency that
-- computation and CalcolaTotali read and write (et_totdocv, et_totomagv, et_imponibv_n, et_impostav_n).
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_1 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_1 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_2 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_2 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_3 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_3 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_4 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_4 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_5 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_5 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_6 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_6 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_7 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_7 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tippaga_8 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datsca_8 timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impsca_8 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impscav_8 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totdocv numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totomagv numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_1 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_2 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_3 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_4 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_5 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_6 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_7 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_imponibv_8 numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impostav_8 numeric(18,6);
