''' <summary>
''' The tables whose codes the boxes of FRMMGELAR take (NTSSetParamTabe's nTabe): a box given one
''' shows its zoom button. No file defined them; the numbers are this part's own.
''' </summary>
Public Enum Tabelle As Integer
  Clienti = 1
  Lavorazioni = 2
  promozioni = 3
  ValutePerLis = 4
  LstSelArt = 5
End Enum
