''' <summary>
''' The tables whose codes the boxes of FRMMGELAR take (NTSSetParamTabe's nTabe): a box given one
''' shows its zoom button. No file defined them; the numbers are those the other screens pass for
''' the same tables (NTSZOOM.ZoomDiTabe).
''' </summary>
Public Enum Tabelle As Integer
  Clienti = 4
  Lavorazioni = 190
  promozioni = 288
  ValutePerLis = 301
  LstSelArt = 197
End Enum
