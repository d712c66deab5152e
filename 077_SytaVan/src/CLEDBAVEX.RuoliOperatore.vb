Option Strict Off
Option Explicit On

' The operator roles (setting BSDBAVEX/OPZIONIUT/RuoloOperatore, nRuoloOperatore) that the
' progress screen (part 191 FRMDBAVEX) names: 0..2 as its role switch handles them, 3 the
' administrative operator, the only one who sees and edits the start time.
Partial Public Class CLEDBAVEX
  Public Enum TYPE_OPERATORE As Integer
    VISITATORE = 0
    MANUTENTORE = 1
    MAGAZZINIERE = 2
    AMMINISTRATIVO = 3
  End Enum
End Class
