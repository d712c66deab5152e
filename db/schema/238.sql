-- Part 238 (CLECGDIST): the exchange rates of CLD__BASE.p238.cs (CercaCambioDiOggi, AggiornaCambio, ConvImpValuta).
CREATE TABLE IF NOT EXISTS cambi (wx_codvalu integer, wx_dtvalid timestamp, PRIMARY KEY (wx_codvalu, wx_dtvalid));
ALTER TABLE cambi ADD COLUMN IF NOT EXISTS wx_cambio numeric(18,6);
