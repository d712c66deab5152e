' Clears this document's register, protocol and flag fields and its open-document dataset, then
' returns the base class reset result.
Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU
   'gestione varie

   Public Overrides Function ResetVar() As Boolean

      Try
         nRegiva = 0
         lNumprot = 0
         strAlfpro = ""
         bCarProdInAvlavp = False
         bInEvasioneDaFattFigurativa = False
         lDeteriorNumDoc = 0
         bDuplicaEvadiProforma = True

         dsDocOpen.Clear()
         dsDocOpen.AcceptChanges()
         dtrNufeFt = Nothing

         bDatiFiscaliCambiati = False

         ResetVar = MyBase.ResetVar()

      Catch ex As Exception
         ' After an exception ResetVar is left unassigned, so the function returns False.
         GestErr(ex, Me, "")
      End Try
   End Function
End Class
