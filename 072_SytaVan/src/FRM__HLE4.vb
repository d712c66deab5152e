Imports SytaVan.CLN__STD

''' <summary>
''' The extended fields filter of the serial numbers' print (FRMCSSTAA's cmdRl_Estensioni): 071's FRM__HLE3,
''' whose OK also gives in strPar2 the conditions as the report's selection ({anaext.field}).
''' </summary>
Public Class FRM__HLE4
  Inherits FRM__HLE3

  Public oCleStaa As CLECSSTAA

  Public Sub New()
    MyBase.New()
    Name = "FRM__HLE4"
  End Sub

  Public Overloads Sub InitEntity(ByVal oCle As CLECSSTAA)
    oCleStaa = oCle
    CaricaCampi(oCle.ocldBase)
  End Sub

  Public Overrides Sub PassaCondizioni()
    MyBase.PassaCondizioni()
    oCallParams.strPar2 = Condizioni(True)
  End Sub
End Class
