''' <summary>What the ledger zoom FRMCGHLPA (105) hands back besides the item number: the amount in currency, the item's year and the exchange rate of the chosen row.</summary>
Partial Public Class CLE__PATB
  Public dImportoval As Decimal = 0
  Public nAnnpar As Integer = 0
  Public dCambio As Decimal = 0
End Class
