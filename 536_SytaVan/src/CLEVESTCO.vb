Imports SytaVan.CLN__STD

''' <summary>
''' Business side of the overpack labels print (FRMVESTCO): fills the work table TTSTCO with the
''' labels of the documents picked (customer orders, immediate invoices or delivery notes issued).
''' </summary>
Public Class CLEVESTCO
  Inherits CLE__BASN

  Public oCldStco As CLDVESTCO

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVESTCO"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldStco = CType(ocldBase, CLDVESTCO)
    oCldStco.Init(oApp)
    If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>
  ''' Writes the labels of instance lInstID: customer orders (bImpcli), immediate invoices (bFatimm)
  ''' or else delivery notes issued, of year nAnno in the ranges given. False, with a message,
  ''' when no document of the ranges has packages to label.
  ''' </summary>
  Public Overridable Function InserDatiTT(ByVal lInstID As Integer, ByVal lDalcon As Integer, ByVal lAlcont As Integer, ByVal dDaldat As Date, ByVal dAlldat As Date,
                                          ByVal lDaldoc As Integer, ByVal lAldocu As Integer, ByVal strDalser As String, ByVal strAlseri As String,
                                          ByVal nDalvet As Integer, ByVal nAlvett As Integer, ByVal bFatimm As Boolean, ByVal bStapes As Boolean,
                                          ByVal bImpcli As Boolean, ByVal nAnno As Integer) As Boolean
    Try
      Dim strTipork As String = If(bImpcli, "R", If(bFatimm, "A", "B"))
      If oCldStco.InserDatiTT(strDittaCorrente, lInstID, lDalcon, lAlcont, dDaldat, dAlldat, lDaldoc, lAldocu, strDalser, strAlseri,
                              nDalvet, nAlvett, strTipork, bStapes, nAnno) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128744950000000001, "Nessun documento con colli da etichettare negli intervalli indicati.")))
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
      Return False
    End Try
  End Function
End Class
