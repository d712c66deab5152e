-- Part 238 (CLECGDIST): the exchange rates of CLD__BASE.Cambi.cs (CercaCambioDiOggi, AggiornaCambio, ConvImpValuta).
CREATE TABLE IF NOT EXISTS cambi (wx_codvalu integer, wx_dtvalid timestamp, PRIMARY KEY (wx_codvalu, wx_dtvalid));
ALTER TABLE cambi ADD COLUMN IF NOT EXISTS wx_cambio numeric(18,6);
-- The company's banks as the bank-file generators of CLELBMENU (CLELBMENU.Distinte.vb) read them, named
-- as the banks program (075, FRMVEBANC) binds them: SIA code, account number, IBAN, BIC, CUC and
-- RID creditor identifier.
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_rifriba varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_csbf varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_iban varchar(50);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_swift varchar(14);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codcuc varchar(35);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_rididcred varchar(35);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_conbanc integer;
-- The bank's value conditions by causale (075, FRMTECOBA) that CLELBMENU.CalcolaDataValuta applies:
-- value days, forward/back, excluded days (D holidays, N non-working, S none).
CREATE TABLE IF NOT EXISTS condban (codditt varchar(12));
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_codbanc numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_causale numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_ggvalu integer;
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_avaind varchar(1);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_valfiss varchar(1);
-- What the generators read of the instalments and the currencies.
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_nomvalu varchar(10);
-- tabpaga holds no currency description: tb_desvalu is tabvalu's (128 CLDVEFDIN names it
-- unqualified), and a stray copy in tabpaga makes every select joining both tables with it
-- unqualified ambiguous (013 CLDCGDIST.CaricaReg, 178 CLDTXIEDF).
ALTER TABLE tabpaga DROP COLUMN IF EXISTS tb_desvalu;
